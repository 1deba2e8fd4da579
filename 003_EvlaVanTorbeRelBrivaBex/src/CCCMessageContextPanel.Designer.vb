<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class CCCMessageContextPanel
    Inherits CCCReportContextPanel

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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(CCCMessageContextPanel))
        Me.btnOtherCmd = New EvlaVan.TorbeRel.BrivaBex.FENSALIXMultiCommandButton()
        Me.SuspendLayout()
        '
        'btnCentral
        '
        Me.btnCentral.TextVerticalAlignment = Janus.Windows.EditControls.TextAlignment.Near
        Me.btnCentral.ToolTipText = "Open Central Message Selection Screen"
        '
        'ReportToolbar
        '
        Me.ReportToolbar.Location = New System.Drawing.Point(-248, 363)
        Me.ReportToolbar.PreviewSSRSCommand.IsVisible = False
        Me.ReportToolbar.PreviewURLCommand.IsVisible = False
        Me.ReportToolbar.Size = New System.Drawing.Size(465, 32)
        '
        'btnOtherCmd
        '
        Me.btnOtherCmd.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnOtherCmd.ButtonStyle = Janus.Windows.EditControls.ButtonStyle.DropDown
        Me.btnOtherCmd.Image = CType(resources.GetObject("btnOtherCmd.Image"), System.Drawing.Image)
        Me.btnOtherCmd.Location = New System.Drawing.Point(3, 363)
        Me.btnOtherCmd.MaximumSize = New System.Drawing.Size(40, 32)
        Me.btnOtherCmd.MinimumSize = New System.Drawing.Size(40, 32)
        Me.btnOtherCmd.Name = "btnOtherCmd"
        Me.btnOtherCmd.Size = New System.Drawing.Size(40, 32)
        Me.btnOtherCmd.StandardButtonSize = EvlaVan.TorbeRel.BrivaBex.StandardButtonSize.RegularNarrow
        Me.btnOtherCmd.TabIndex = 7
        Me.btnOtherCmd.ToolTipText = "Use Drop down command list to execute commands"
        '
        'CCCMessageContextPanel
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.Controls.Add(Me.btnOtherCmd)
        Me.Name = "CCCMessageContextPanel"
        Me.Controls.SetChildIndex(Me.ReportToolbar, 0)
        Me.Controls.SetChildIndex(Me.btnCentral, 0)
        Me.Controls.SetChildIndex(Me.btnOtherCmd, 0)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Public WithEvents btnOtherCmd As BrivaBex.FENSALIXMultiCommandButton


End Class
