<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FENSALIXReportBuilderStep_SubreportLayout
    Inherits EvlaVan.TorbeRel.BrivaBex.FENSALIXBaseWizardStep

    'UserControl overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.grpLayout = New Janus.Windows.EditControls.UIGroupBox()
        Me.cboTemplate = New Janus.Windows.EditControls.UIComboBox()
        Me.lblTemplate = New System.Windows.Forms.Label()
        Me.ctlReportViewer = New Microsoft.Reporting.WinForms.ReportViewer()
        Me.btnPaperNotes = New Janus.Windows.EditControls.UIButton()
        CType(Me.grpLayout, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpLayout.SuspendLayout()
        Me.SuspendLayout()
        '
        'grpLayout
        '
        Me.grpLayout.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grpLayout.Controls.Add(Me.btnPaperNotes)
        Me.grpLayout.Controls.Add(Me.cboTemplate)
        Me.grpLayout.Controls.Add(Me.lblTemplate)
        Me.grpLayout.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grpLayout.Location = New System.Drawing.Point(3, 3)
        Me.grpLayout.Name = "grpLayout"
        Me.grpLayout.Size = New System.Drawing.Size(633, 42)
        Me.grpLayout.TabIndex = 0
        Me.grpLayout.Text = "Layout"
        '
        'cboTemplate
        '
        Me.cboTemplate.ComboStyle = Janus.Windows.EditControls.ComboStyle.DropDownList
        Me.cboTemplate.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboTemplate.Location = New System.Drawing.Point(86, 12)
        Me.cboTemplate.Name = "cboTemplate"
        Me.cboTemplate.Size = New System.Drawing.Size(255, 21)
        Me.cboTemplate.TabIndex = 1
        '
        'lblTemplate
        '
        Me.lblTemplate.AutoSize = True
        Me.lblTemplate.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTemplate.Location = New System.Drawing.Point(25, 17)
        Me.lblTemplate.Name = "lblTemplate"
        Me.lblTemplate.Size = New System.Drawing.Size(55, 13)
        Me.lblTemplate.TabIndex = 0
        Me.lblTemplate.Text = "Template:"
        '
        'ctlReportViewer
        '
        Me.ctlReportViewer.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.ctlReportViewer.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.ctlReportViewer.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ctlReportViewer.LocalReport.EnableExternalImages = True
        Me.ctlReportViewer.Location = New System.Drawing.Point(3, 51)
        Me.ctlReportViewer.Name = "ctlReportViewer"
        Me.ctlReportViewer.ShowBackButton = False
        Me.ctlReportViewer.ShowCredentialPrompts = False
        Me.ctlReportViewer.ShowDocumentMapButton = False
        Me.ctlReportViewer.ShowExportButton = False
        Me.ctlReportViewer.ShowFindControls = False
        Me.ctlReportViewer.ShowPageNavigationControls = False
        Me.ctlReportViewer.ShowParameterPrompts = False
        Me.ctlReportViewer.ShowPrintButton = False
        Me.ctlReportViewer.ShowPromptAreaButton = False
        Me.ctlReportViewer.ShowRefreshButton = False
        Me.ctlReportViewer.ShowStopButton = False
        Me.ctlReportViewer.ShowToolBar = False
        Me.ctlReportViewer.Size = New System.Drawing.Size(633, 374)
        Me.ctlReportViewer.TabIndex = 1
        '
        'btnPaperNotes
        '
        Me.btnPaperNotes.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnPaperNotes.Location = New System.Drawing.Point(533, 7)
        Me.btnPaperNotes.Name = "btnPaperNotes"
        Me.btnPaperNotes.Size = New System.Drawing.Size(96, 32)
        Me.btnPaperNotes.TabIndex = 3
        Me.btnPaperNotes.Text = "&Notes..."
        '
        'FENSALIXReportBuilderStep_SubreportLayout
        '
        Me.Controls.Add(Me.grpLayout)
        Me.Controls.Add(Me.ctlReportViewer)
        Me.Name = "FENSALIXReportBuilderStep_SubreportLayout"
        Me.Size = New System.Drawing.Size(639, 428)
        Me.StepDescription = "Preview the layout of the Subreport Container (Note that sample data is used in t" &
    "he preview below)..."
        Me.StepName = "Subreport Layout"
        CType(Me.grpLayout, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpLayout.ResumeLayout(False)
        Me.grpLayout.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents grpLayout As Janus.Windows.EditControls.UIGroupBox
    Friend WithEvents cboTemplate As Janus.Windows.EditControls.UIComboBox
    Friend WithEvents lblTemplate As Label
    Private WithEvents ctlReportViewer As Microsoft.Reporting.WinForms.ReportViewer
    Friend WithEvents btnPaperNotes As Janus.Windows.EditControls.UIButton
End Class
