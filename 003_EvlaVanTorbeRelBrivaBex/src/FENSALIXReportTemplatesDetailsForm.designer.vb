<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FENSALIXReportTemplatesDetailsForm
    Inherits BrivaBex.CCCbaseDetailsForm(Of VallaDor.CCC_Report_TemplateRow, VallaDor.FENSALIXDataSet)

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
        Me.components = New System.ComponentModel.Container()
        Me.FENSALIX_Report_TemplateDataTableBindingSource = New System.Windows.Forms.BindingSource(Me.components)
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog()
        Me.tabTemplate = New BrivaBex.FENSALIXTab()
        Me.pagDetails = New Janus.Windows.UI.Tab.UITabPage()
        Me.cfcIsFixed = New BrivaBex.CCCField()
        Me.cfcFontSize = New BrivaBex.CCCField()
        Me.btnExportRDL = New Janus.Windows.EditControls.UIButton()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.ReportBuilderLink = New System.Windows.Forms.LinkLabel()
        Me.btnImportRDL = New Janus.Windows.EditControls.UIButton()
        Me.ReportViewer = New Microsoft.Reporting.WinForms.ReportViewer()
        Me.cfcTemplateName = New BrivaBex.CCCField()
        Me.lblFont = New System.Windows.Forms.Label()
        Me.cboFontPicker = New BrivaBex.FENSALIXFontPicker()
        Me.pagXML = New Janus.Windows.UI.Tab.UITabPage()
        Me.cfcTemplate = New BrivaBex.CCCField()
        Me.SaveFileDialog1 = New System.Windows.Forms.SaveFileDialog()
        CType(Me.FENSALIX_Report_TemplateDataTableBindingSource, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.tabTemplate, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabTemplate.SuspendLayout()
        Me.pagDetails.SuspendLayout()
        Me.pagXML.SuspendLayout()
        Me.SuspendLayout()
        '
        'DetailsToolbar
        '
        Me.DetailsToolbar.Location = New System.Drawing.Point(3, 501)
        Me.DetailsToolbar.TabIndex = 1
        '
        'FENSALIX_Report_TemplateDataTableBindingSource
        '
        Me.FENSALIX_Report_TemplateDataTableBindingSource.DataSource = GetType(VallaDor.CCC_Report_TemplateDataTable)
        '
        'OpenFileDialog1
        '
        Me.OpenFileDialog1.DefaultExt = "rdlc"
        Me.OpenFileDialog1.Filter = "Report Layout files|*.rdlc;*.rdl|All Files|*.*"
        '
        'tabTemplate
        '
        Me.tabTemplate.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tabTemplate.BackColor = System.Drawing.Color.Transparent
        Me.tabTemplate.Location = New System.Drawing.Point(3, 6)
        Me.tabTemplate.Name = "tabTemplate"
        Me.tabTemplate.Size = New System.Drawing.Size(645, 489)
        Me.tabTemplate.TabIndex = 0
        Me.tabTemplate.TabPages.AddRange(New Janus.Windows.UI.Tab.UITabPage() {Me.pagDetails, Me.pagXML})
        Me.tabTemplate.VisualStyle = Janus.Windows.UI.Tab.TabVisualStyle.Office2003
        '
        'pagDetails
        '
        Me.pagDetails.Controls.Add(Me.cfcIsFixed)
        Me.pagDetails.Controls.Add(Me.cfcFontSize)
        Me.pagDetails.Controls.Add(Me.btnExportRDL)
        Me.pagDetails.Controls.Add(Me.Label1)
        Me.pagDetails.Controls.Add(Me.ReportBuilderLink)
        Me.pagDetails.Controls.Add(Me.btnImportRDL)
        Me.pagDetails.Controls.Add(Me.ReportViewer)
        Me.pagDetails.Controls.Add(Me.cfcTemplateName)
        Me.pagDetails.Controls.Add(Me.lblFont)
        Me.pagDetails.Controls.Add(Me.cboFontPicker)
        Me.pagDetails.Location = New System.Drawing.Point(1, 21)
        Me.pagDetails.Name = "pagDetails"
        Me.pagDetails.Padding = New System.Windows.Forms.Padding(3)
        Me.pagDetails.Size = New System.Drawing.Size(643, 467)
        Me.pagDetails.TabStop = True
        Me.pagDetails.Text = "Details"
        '
        'cfcIsFixed
        '
        Me.cfcIsFixed.DataBindings.Add(New System.Windows.Forms.Binding("Value", Me.FENSALIX_Report_TemplateDataTableBindingSource, "IsFixed", True))
        Me.cfcIsFixed.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cfcIsFixed.LabelWidth = 104
        Me.cfcIsFixed.Location = New System.Drawing.Point(177, 69)
        Me.cfcIsFixed.Name = "cfcIsFixed"
        Me.cfcIsFixed.Size = New System.Drawing.Size(147, 21)
        Me.cfcIsFixed.TabIndex = 4
        '
        'cfcFontSize
        '
        Me.cfcFontSize.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cfcFontSize.CaptionOverride = "Font Size"
        Me.cfcFontSize.DataBindings.Add(New System.Windows.Forms.Binding("Value", Me.FENSALIX_Report_TemplateDataTableBindingSource, "DefaultFontSize", True))
        Me.cfcFontSize.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cfcFontSize.LabelWidth = 104
        Me.cfcFontSize.Location = New System.Drawing.Point(6, 69)
        Me.cfcFontSize.Name = "cfcFontSize"
        Me.cfcFontSize.Size = New System.Drawing.Size(165, 21)
        Me.cfcFontSize.TabIndex = 3
        '
        'btnExportRDL
        '
        Me.btnExportRDL.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnExportRDL.Location = New System.Drawing.Point(439, 429)
        Me.btnExportRDL.Name = "btnExportRDL"
        Me.btnExportRDL.Size = New System.Drawing.Size(96, 32)
        Me.btnExportRDL.TabIndex = 8
        Me.btnExportRDL.Text = "Export Template"
        Me.btnExportRDL.ToolTipText = "Export selected template"
        '
        'Label1
        '
        Me.Label1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(6, 429)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(412, 13)
        Me.Label1.TabIndex = 6
        Me.Label1.Text = "NOTE: The link below opens the page to download the free Microsoft Report Builder."
        '
        'ReportBuilderLink
        '
        Me.ReportBuilderLink.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.ReportBuilderLink.AutoSize = True
        Me.ReportBuilderLink.Location = New System.Drawing.Point(6, 448)
        Me.ReportBuilderLink.Name = "ReportBuilderLink"
        Me.ReportBuilderLink.Size = New System.Drawing.Size(229, 13)
        Me.ReportBuilderLink.TabIndex = 7
        Me.ReportBuilderLink.TabStop = True
        Me.ReportBuilderLink.Text = "Microsoft® SQL Server® 2016 Report Builder "
        '
        'btnImportRDL
        '
        Me.btnImportRDL.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnImportRDL.Location = New System.Drawing.Point(541, 429)
        Me.btnImportRDL.Name = "btnImportRDL"
        Me.btnImportRDL.Size = New System.Drawing.Size(96, 32)
        Me.btnImportRDL.TabIndex = 9
        Me.btnImportRDL.Text = "Import RDL File..."
        Me.btnImportRDL.ToolTipText = "Import template from a RDL file"
        '
        'ReportViewer
        '
        Me.ReportViewer.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ReportViewer.LocalReport.EnableExternalImages = True
        Me.ReportViewer.Location = New System.Drawing.Point(9, 97)
        Me.ReportViewer.Name = "ReportViewer"
        Me.ReportViewer.ServerReport.BearerToken = Nothing
        Me.ReportViewer.Size = New System.Drawing.Size(628, 327)
        Me.ReportViewer.TabIndex = 5
        Me.ReportViewer.ZoomMode = Microsoft.Reporting.WinForms.ZoomMode.PageWidth
        '
        'cfcTemplateName
        '
        Me.cfcTemplateName.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cfcTemplateName.CaptionOverride = "Template Name"
        Me.cfcTemplateName.DataBindings.Add(New System.Windows.Forms.Binding("Value", Me.FENSALIX_Report_TemplateDataTableBindingSource, "TemplateName", True))
        Me.cfcTemplateName.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cfcTemplateName.LabelWidth = 104
        Me.cfcTemplateName.Location = New System.Drawing.Point(6, 15)
        Me.cfcTemplateName.Name = "cfcTemplateName"
        Me.cfcTemplateName.Size = New System.Drawing.Size(631, 21)
        Me.cfcTemplateName.TabIndex = 0
        '
        'lblFont
        '
        Me.lblFont.AutoSize = True
        Me.lblFont.BackColor = System.Drawing.Color.Transparent
        Me.lblFont.Location = New System.Drawing.Point(6, 47)
        Me.lblFont.Name = "lblFont"
        Me.lblFont.Size = New System.Drawing.Size(33, 13)
        Me.lblFont.TabIndex = 1
        Me.lblFont.Text = "Font:"
        '
        'cboFontPicker
        '
        Me.cboFontPicker.AllowChangeFontSize = False
        Me.cboFontPicker.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cboFontPicker.BindableValue = Nothing
        Me.cboFontPicker.DataBindings.Add(New System.Windows.Forms.Binding("BindableValue", Me.FENSALIX_Report_TemplateDataTableBindingSource, "DefaultFontName", True))
        Me.cboFontPicker.FontDialogSelectedFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboFontPicker.Location = New System.Drawing.Point(110, 42)
        Me.cboFontPicker.Name = "cboFontPicker"
        Me.cboFontPicker.Size = New System.Drawing.Size(527, 21)
        Me.cboFontPicker.TabIndex = 2
        Me.cboFontPicker.Text = "Microsoft Sans Serif"
        '
        'pagXML
        '
        Me.pagXML.Controls.Add(Me.cfcTemplate)
        Me.pagXML.Location = New System.Drawing.Point(1, 21)
        Me.pagXML.Name = "pagXML"
        Me.pagXML.Padding = New System.Windows.Forms.Padding(3)
        Me.pagXML.Size = New System.Drawing.Size(643, 467)
        Me.pagXML.TabStop = True
        Me.pagXML.TabVisible = False
        Me.pagXML.Text = "Template XML"
        '
        'cfcTemplate
        '
        Me.cfcTemplate.AllowMultiLine = True
        Me.cfcTemplate.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cfcTemplate.AutoHeight = False
        Me.cfcTemplate.AutoWidth = False
        Me.cfcTemplate.CaptionOverride = "Template"
        Me.cfcTemplate.DataBindings.Add(New System.Windows.Forms.Binding("Value", Me.FENSALIX_Report_TemplateDataTableBindingSource, "TemplateRDL", True))
        Me.cfcTemplate.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cfcTemplate.LabelWidth = 104
        Me.cfcTemplate.Location = New System.Drawing.Point(6, 6)
        Me.cfcTemplate.Name = "cfcTemplate"
        Me.cfcTemplate.Size = New System.Drawing.Size(631, 455)
        Me.cfcTemplate.TabIndex = 1008
        '
        'SaveFileDialog1
        '
        Me.SaveFileDialog1.DefaultExt = "rdl"
        Me.SaveFileDialog1.Filter = "Report Layout files|*.rdlc;*.rdl|All Files|*.*"
        Me.SaveFileDialog1.Title = "Export report template to file"
        '
        'FENSALIXReportTemplatesDetailsForm
        '
        Me.AddAnotherCommand.IsVisible = False
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(651, 542)
        Me.ContextType = BrivaBex.ContextType.NoContext
        Me.Controls.Add(Me.tabTemplate)
        Me.DisplayFullAuditDetails = VallaDor.FullAuditDetails.Yes
        Me.Name = "FENSALIXReportTemplatesDetailsForm"
        Me.ShowDetailsToolbar = True
        Me.Text = "FENSALIXReportTemplatesDetailsForm"
        Me.Controls.SetChildIndex(Me.tabTemplate, 0)
        Me.Controls.SetChildIndex(Me.DetailsToolbar, 0)
        CType(Me.FENSALIX_Report_TemplateDataTableBindingSource, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.tabTemplate, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabTemplate.ResumeLayout(False)
        Me.pagDetails.ResumeLayout(False)
        Me.pagDetails.PerformLayout()
        Me.pagXML.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents FENSALIX_Report_TemplateDataTableBindingSource As System.Windows.Forms.BindingSource
    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents tabTemplate As BrivaBex.FENSALIXTab
    Friend WithEvents pagDetails As Janus.Windows.UI.Tab.UITabPage
    Friend WithEvents cfcTemplateName As BrivaBex.CCCField
    Friend WithEvents lblFont As System.Windows.Forms.Label
    Friend WithEvents cboFontPicker As BrivaBex.FENSALIXFontPicker
    Friend WithEvents pagXML As Janus.Windows.UI.Tab.UITabPage
    Friend WithEvents btnImportRDL As Janus.Windows.EditControls.UIButton
    Private WithEvents ReportViewer As Microsoft.Reporting.WinForms.ReportViewer
    Friend WithEvents cfcTemplate As FENSALIXField
    Friend WithEvents ReportBuilderLink As System.Windows.Forms.LinkLabel
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents btnExportRDL As Janus.Windows.EditControls.UIButton
    Friend WithEvents SaveFileDialog1 As System.Windows.Forms.SaveFileDialog
    Friend WithEvents cfcIsFixed As FENSALIXField
    Friend WithEvents cfcFontSize As FENSALIXField
End Class
