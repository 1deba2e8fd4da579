<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class CCCExternalReportViewer
    Inherits CCCbaseForm

    'CCCForm overrides dispose to clean up the component list.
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

    'Required by the CCCForm Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the CCCForm Designer
    'It can be modified using the CCCForm Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.tabReportViewer = New EvlaVan.TorbeRel.BrivaBex.FENSALIXTab
        Me.pagSQLServerReport = New Janus.Windows.UI.Tab.UITabPage
        Me.ReportViewer = New Microsoft.Reporting.WinForms.ReportViewer
        Me.pagWebPageReport = New Janus.Windows.UI.Tab.UITabPage
        Me.lblURL = New System.Windows.Forms.Label
        Me.btnOpenExternally = New Janus.Windows.EditControls.UIButton
        Me.BrowserDocument = New System.Windows.Forms.WebBrowser
        CType(Me.tabReportViewer, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabReportViewer.SuspendLayout()
        Me.pagSQLServerReport.SuspendLayout()
        Me.pagWebPageReport.SuspendLayout()
        Me.SuspendLayout()
        '
        'tabReportViewer
        '
        Me.tabReportViewer.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tabReportViewer.BackColor = System.Drawing.Color.Transparent
        Me.tabReportViewer.FirstTabOffset = 3
        Me.tabReportViewer.FlatBorderColor = System.Drawing.SystemColors.Control
        Me.tabReportViewer.Location = New System.Drawing.Point(6, 6)
        Me.tabReportViewer.Name = "tabReportViewer"
        Me.tabReportViewer.PanelFormatStyle.BackColor = System.Drawing.Color.Transparent
        Me.tabReportViewer.ShowFocusRectangle = False
        Me.tabReportViewer.Size = New System.Drawing.Size(605, 412)
        Me.tabReportViewer.TabIndex = 1
        Me.tabReportViewer.TabPages.AddRange(New Janus.Windows.UI.Tab.UITabPage() {Me.pagSQLServerReport, Me.pagWebPageReport})
        Me.tabReportViewer.TabStripFormatStyle.BackColor = System.Drawing.Color.Transparent
        Me.tabReportViewer.VisualStyle = Janus.Windows.UI.Tab.TabVisualStyle.Office2003
        '
        'pagSQLServerReport
        '
        Me.pagSQLServerReport.Controls.Add(Me.ReportViewer)
        Me.pagSQLServerReport.Location = New System.Drawing.Point(1, 21)
        Me.pagSQLServerReport.Name = "pagSQLServerReport"
        Me.pagSQLServerReport.Padding = New System.Windows.Forms.Padding(3)
        Me.pagSQLServerReport.Size = New System.Drawing.Size(603, 390)
        Me.pagSQLServerReport.TabStop = True
        Me.pagSQLServerReport.Text = "SQL Server Report"
        '
        'ReportViewer
        '
        Me.ReportViewer.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ReportViewer.LocalReport.EnableExternalImages = True
        Me.ReportViewer.Location = New System.Drawing.Point(6, 6)
        Me.ReportViewer.Name = "ReportViewer"
        Me.ReportViewer.Size = New System.Drawing.Size(591, 378)
        Me.ReportViewer.TabIndex = 0
        Me.ReportViewer.ZoomMode = Microsoft.Reporting.WinForms.ZoomMode.PageWidth
        '
        'pagWebPageReport
        '
        Me.pagWebPageReport.Controls.Add(Me.lblURL)
        Me.pagWebPageReport.Controls.Add(Me.btnOpenExternally)
        Me.pagWebPageReport.Controls.Add(Me.BrowserDocument)
        Me.pagWebPageReport.Location = New System.Drawing.Point(1, 21)
        Me.pagWebPageReport.Name = "pagWebPageReport"
        Me.pagWebPageReport.Padding = New System.Windows.Forms.Padding(3)
        Me.pagWebPageReport.Size = New System.Drawing.Size(603, 390)
        Me.pagWebPageReport.TabStop = True
        Me.pagWebPageReport.Text = "Web Page Report"
        '
        'lblURL
        '
        Me.lblURL.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lblURL.AutoSize = True
        Me.lblURL.BackColor = System.Drawing.Color.Transparent
        Me.lblURL.Location = New System.Drawing.Point(15, 362)
        Me.lblURL.Name = "lblURL"
        Me.lblURL.Size = New System.Drawing.Size(30, 13)
        Me.lblURL.TabIndex = 3
        Me.lblURL.Text = "URL:"
        '
        'btnOpenExternally
        '
        Me.btnOpenExternally.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnOpenExternally.Location = New System.Drawing.Point(501, 352)
        Me.btnOpenExternally.Name = "btnOpenExternally"
        Me.btnOpenExternally.Size = New System.Drawing.Size(96, 32)
        Me.btnOpenExternally.TabIndex = 2
        Me.btnOpenExternally.Text = "&Open"
        Me.btnOpenExternally.ToolTipText = "Open the URL in an external browser"
        '
        'BrowserDocument
        '
        Me.BrowserDocument.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BrowserDocument.Location = New System.Drawing.Point(6, 6)
        Me.BrowserDocument.MinimumSize = New System.Drawing.Size(20, 20)
        Me.BrowserDocument.Name = "BrowserDocument"
        Me.BrowserDocument.Size = New System.Drawing.Size(591, 340)
        Me.BrowserDocument.TabIndex = 0
        '
        'CCCExternalReportViewer
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(617, 424)
        Me.Controls.Add(Me.tabReportViewer)
        Me.Name = "CCCExternalReportViewer"
        Me.Text = "CCCExternalReportViewer"
        CType(Me.tabReportViewer, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabReportViewer.ResumeLayout(False)
        Me.pagSQLServerReport.ResumeLayout(False)
        Me.pagWebPageReport.ResumeLayout(False)
        Me.pagWebPageReport.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents tabReportViewer As CCCTab
    Friend WithEvents pagSQLServerReport As Janus.Windows.UI.Tab.UITabPage
    Private WithEvents ReportViewer As Microsoft.Reporting.WinForms.ReportViewer
    Friend WithEvents pagWebPageReport As Janus.Windows.UI.Tab.UITabPage
    Friend WithEvents btnOpenExternally As Janus.Windows.EditControls.UIButton
    Friend WithEvents BrowserDocument As System.Windows.Forms.WebBrowser
    Friend WithEvents lblURL As System.Windows.Forms.Label
End Class
