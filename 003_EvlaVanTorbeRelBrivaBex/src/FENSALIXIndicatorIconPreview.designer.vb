<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
<Global.System.ComponentModel.ToolboxItem(True), System.ComponentModel.DesignTimeVisible(True)> _
Partial Class FENSALIXIndicatorIconPreview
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
        Me.ReportViewer = New Microsoft.Reporting.WinForms.ReportViewer()
        Me.ContextMenuStripCAFDevelOptions = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.ExportRDLToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.TimerPreviewReportDelay = New System.Windows.Forms.Timer(Me.components)
        Me.lblStatus = New System.Windows.Forms.Label()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.btnCAFDevelOptions = New EvlaVan.TorbeRel.BrivaBex.FENSALIXButton()
        Me.ContextMenuStripCAFDevelOptions.SuspendLayout()
        Me.SuspendLayout()
        '
        'ReportViewer
        '
        Me.ReportViewer.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ReportViewer.ContextMenuStrip = Me.ContextMenuStripCAFDevelOptions
        Me.ReportViewer.Location = New System.Drawing.Point(0, 0)
        Me.ReportViewer.Name = "ReportViewer"
        Me.ReportViewer.ShowBackButton = False
        Me.ReportViewer.ShowContextMenu = False
        Me.ReportViewer.ShowCredentialPrompts = False
        Me.ReportViewer.ShowDocumentMapButton = False
        Me.ReportViewer.ShowExportButton = False
        Me.ReportViewer.ShowFindControls = False
        Me.ReportViewer.ShowPageNavigationControls = False
        Me.ReportViewer.ShowParameterPrompts = False
        Me.ReportViewer.ShowPrintButton = False
        Me.ReportViewer.ShowPromptAreaButton = False
        Me.ReportViewer.ShowRefreshButton = False
        Me.ReportViewer.ShowStopButton = False
        Me.ReportViewer.ShowToolBar = False
        Me.ReportViewer.ShowZoomControl = False
        Me.ReportViewer.Size = New System.Drawing.Size(404, 281)
        Me.ReportViewer.TabIndex = 0
        '
        'ContextMenuStripCAFDevelOptions
        '
        Me.ContextMenuStripCAFDevelOptions.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ExportRDLToolStripMenuItem})
        Me.ContextMenuStripCAFDevelOptions.Name = "ContextMenuStrip1"
        Me.ContextMenuStripCAFDevelOptions.Size = New System.Drawing.Size(132, 26)
        '
        'ExportRDLToolStripMenuItem
        '
        Me.ExportRDLToolStripMenuItem.Name = "ExportRDLToolStripMenuItem"
        Me.ExportRDLToolStripMenuItem.Size = New System.Drawing.Size(131, 22)
        Me.ExportRDLToolStripMenuItem.Text = "Export RDL"
        '
        'TimerPreviewReportDelay
        '
        Me.TimerPreviewReportDelay.Interval = 1000
        '
        'lblStatus
        '
        Me.lblStatus.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblStatus.AutoEllipsis = True
        Me.lblStatus.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblStatus.Location = New System.Drawing.Point(3, 3)
        Me.lblStatus.Name = "lblStatus"
        Me.lblStatus.Size = New System.Drawing.Size(398, 275)
        Me.lblStatus.TabIndex = 1
        Me.lblStatus.Text = "Updating - Please Wait..."
        Me.lblStatus.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'btnCAFDevelOptions
        '
        Me.btnCAFDevelOptions.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Bold)
        Me.btnCAFDevelOptions.Location = New System.Drawing.Point(3, 3)
        Me.btnCAFDevelOptions.MaximumSize = New System.Drawing.Size(26, 26)
        Me.btnCAFDevelOptions.MinimumSize = New System.Drawing.Size(26, 26)
        Me.btnCAFDevelOptions.Name = "btnCAFDevelOptions"
        Me.btnCAFDevelOptions.Size = New System.Drawing.Size(26, 26)
        Me.btnCAFDevelOptions.StandardButtonSize = EvlaVan.TorbeRel.BrivaBex.StandardButtonSize.DetailsButon
        Me.btnCAFDevelOptions.TabIndex = 2
        Me.btnCAFDevelOptions.Tag = ControlExtensionProperites1
        Me.btnCAFDevelOptions.Text = "..."
        Me.btnCAFDevelOptions.ToolTipText = "Click to open CAF Devel Options (Only available in CAF Devel)"
        Me.btnCAFDevelOptions.Visible = False
        '
        'FENSALIXIndicatorIconPreview
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.btnCAFDevelOptions)
        Me.Controls.Add(Me.lblStatus)
        Me.Controls.Add(Me.ReportViewer)
        Me.Name = "FENSALIXIndicatorIconPreview"
        Me.Size = New System.Drawing.Size(404, 281)
        Me.ContextMenuStripCAFDevelOptions.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents ReportViewer As Microsoft.Reporting.WinForms.ReportViewer
    Friend WithEvents TimerPreviewReportDelay As System.Windows.Forms.Timer
    Friend WithEvents lblStatus As System.Windows.Forms.Label
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents ContextMenuStripCAFDevelOptions As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents ExportRDLToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents btnCAFDevelOptions As TorbeRel.BrivaBex.FENSALIXButton

End Class
