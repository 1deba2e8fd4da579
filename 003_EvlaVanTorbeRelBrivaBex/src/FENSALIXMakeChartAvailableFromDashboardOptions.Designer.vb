<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
<System.ComponentModel.ToolboxItem(True)> _
<System.ComponentModel.DesignTimeVisible(True)> _
Partial Class FENSALIXMakeChartAvailableFromDashboardOptions
    Inherits System.Windows.Forms.UserControl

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
        Dim ControlExtensionProperites1 As EvlaVan.TorbeRel.BrivaBex.ControlExtensionProperites = New EvlaVan.TorbeRel.BrivaBex.ControlExtensionProperites()
        Me.chkDashboards = New Janus.Windows.EditControls.UICheckBox()
        Me.lblAlternateFullScreenReport = New System.Windows.Forms.Label()
        Me.lblAlternateReport = New System.Windows.Forms.Label()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.cboDashboardAlternateReportID = New EvlaVan.TorbeRel.BrivaBex.FENSALIXMultiColumnComboSearchable()
        Me.SuspendLayout()
        '
        'chkDashboards
        '
        Me.chkDashboards.AutoSize = True
        Me.chkDashboards.Location = New System.Drawing.Point(0, 2)
        Me.chkDashboards.Name = "chkDashboards"
        Me.chkDashboards.Size = New System.Drawing.Size(142, 17)
        Me.chkDashboards.TabIndex = 2
        Me.chkDashboards.Text = "Available from Dashboard"
        Me.chkDashboards.ToolTipText = "Allows the report to be run from the dashboard on the web (Only available for ch" & _
    "arts)"
        '
        'lblAlternateFullScreenReport
        '
        Me.lblAlternateFullScreenReport.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblAlternateFullScreenReport.BackColor = System.Drawing.Color.Transparent
        Me.lblAlternateFullScreenReport.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblAlternateFullScreenReport.Location = New System.Drawing.Point(657, 31)
        Me.lblAlternateFullScreenReport.Name = "lblAlternateFullScreenReport"
        Me.lblAlternateFullScreenReport.Size = New System.Drawing.Size(16, 15)
        Me.lblAlternateFullScreenReport.TabIndex = 14
        Me.ToolTip1.SetToolTip(Me.lblAlternateFullScreenReport, "Click for details...")
        '
        'lblAlternateReport
        '
        Me.lblAlternateReport.AutoSize = True
        Me.lblAlternateReport.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblAlternateReport.Location = New System.Drawing.Point(236, 5)
        Me.lblAlternateReport.Name = "lblAlternateReport"
        Me.lblAlternateReport.Size = New System.Drawing.Size(155, 13)
        Me.lblAlternateReport.TabIndex = 12
        Me.lblAlternateReport.Text = "Alternative Full Screen Report:"
        Me.lblAlternateReport.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cboDashboardAlternateReportID
        '
        Me.cboDashboardAlternateReportID.AcceptsReturn = True
        Me.cboDashboardAlternateReportID.AcceptsTab = True
        Me.cboDashboardAlternateReportID.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cboDashboardAlternateReportID.ButtonStyle = CType(2, Janus.Windows.GridEX.EditControls.EditButtonStyle)
        Me.cboDashboardAlternateReportID.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboDashboardAlternateReportID.Location = New System.Drawing.Point(397, 1)
        Me.cboDashboardAlternateReportID.Name = "cboDashboardAlternateReportID"
        Me.cboDashboardAlternateReportID.Size = New System.Drawing.Size(281, 21)
        Me.cboDashboardAlternateReportID.TabIndex = 13
        Me.cboDashboardAlternateReportID.Tag = ControlExtensionProperites1
        '
        'FENSALIXMakeChartAvailableFromDashboardOptions
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.lblAlternateFullScreenReport)
        Me.Controls.Add(Me.lblAlternateReport)
        Me.Controls.Add(Me.cboDashboardAlternateReportID)
        Me.Controls.Add(Me.chkDashboards)
        Me.Name = "FENSALIXMakeChartAvailableFromDashboardOptions"
        Me.Size = New System.Drawing.Size(679, 25)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents chkDashboards As Janus.Windows.EditControls.UICheckBox
    Friend WithEvents lblAlternateFullScreenReport As System.Windows.Forms.Label
    Friend WithEvents lblAlternateReport As System.Windows.Forms.Label
    Friend WithEvents cboDashboardAlternateReportID As FENSALIXMultiColumnComboSearchable
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip

End Class
