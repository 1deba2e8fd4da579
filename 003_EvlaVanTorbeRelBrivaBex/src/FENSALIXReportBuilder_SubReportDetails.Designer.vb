<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FENSALIXReportBuilder_SubReportDetails
    Inherits FENSALIXReportBuilder_SubReportDetailsInner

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
        Me.fldSubReportID = New EvlaVan.TorbeRel.BrivaBex.CCCField
        Me.fldIncludeCaption = New EvlaVan.TorbeRel.BrivaBex.CCCField
        Me.fldAlternativeCaption = New EvlaVan.TorbeRel.BrivaBex.CCCField
        Me.fldIncludeNotes = New EvlaVan.TorbeRel.BrivaBex.CCCField
        Me.fldIndent = New EvlaVan.TorbeRel.BrivaBex.FENSALIXFieldSubReportIndent
        Me.fldLink = New EvlaVan.TorbeRel.BrivaBex.CCCField
        Me.grpOptions = New EvlaVan.TorbeRel.BrivaBex.FENSALIXGroupBox
        Me.lblLine = New System.Windows.Forms.Label
        Me.pnlType = New EvlaVan.TorbeRel.BrivaBex.FENSALIXGroupBox
        Me.optAttachment = New EvlaVan.TorbeRel.BrivaBex.FENSALIXRadioButton
        Me.optLinkedReport = New EvlaVan.TorbeRel.BrivaBex.FENSALIXRadioButton
        Me.optSubreport = New EvlaVan.TorbeRel.BrivaBex.FENSALIXRadioButton
        Me.optSeparatedSubreport = New EvlaVan.TorbeRel.BrivaBex.FENSALIXRadioButton
        Me.lblLinkColumnName = New System.Windows.Forms.Label
        Me.fldLinkColumnName = New EvlaVan.TorbeRel.BrivaBex.CCCField
        Me.grpReportSource = New Janus.Windows.EditControls.UIGroupBox
        Me.ttpReportLocationOtherDatabase = New EvlaVan.TorbeRel.BrivaBex.FENSALIXTooltip
        Me.ttpReportLocationMainDatabase = New EvlaVan.TorbeRel.BrivaBex.FENSALIXTooltip
        Me.optMainDatabase = New Janus.Windows.EditControls.UIRadioButton
        Me.optLinkedDatabase = New Janus.Windows.EditControls.UIRadioButton
        Me.btnNewReport = New EvlaVan.TorbeRel.BrivaBex.FENSALIXButton
        Me.grpDrillThrough = New EvlaVan.TorbeRel.BrivaBex.FENSALIXGroupBox
        Me.grpAttachmentOptions = New EvlaVan.TorbeRel.BrivaBex.FENSALIXGroupBox
        Me.optExportFormat = New EvlaVan.TorbeRel.BrivaBex.FENSALIXRadioButton
        Me.optDocumentFormat = New EvlaVan.TorbeRel.BrivaBex.FENSALIXRadioButton
        Me.optPaperFormat = New EvlaVan.TorbeRel.BrivaBex.FENSALIXRadioButton
        Me.lblReportFormat = New System.Windows.Forms.Label
        Me.chkOnlyAttachIfThereIsData = New EvlaVan.TorbeRel.BrivaBex.FENSALIXCheckBox
        Me.txtLinkDescription = New EvlaVan.TorbeRel.BrivaBex.FENSALIXEditBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.FensalixTooltip1 = New EvlaVan.TorbeRel.BrivaBex.FENSALIXTooltip
        Me.pnlLinkFields = New System.Windows.Forms.Panel
        Me.ChildKeyFieldsFensalixField = New EvlaVan.TorbeRel.BrivaBex.CCCField
        Me.ParentKeyFieldsFENSALIXField = New EvlaVan.TorbeRel.BrivaBex.CCCField
        Me.ChildDataSourceIDFensalixField = New EvlaVan.TorbeRel.BrivaBex.CCCField
        Me.ParentDataSourceIDFensalixField = New EvlaVan.TorbeRel.BrivaBex.CCCField
        CType(Me.grpOptions, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpOptions.SuspendLayout()
        CType(Me.pnlType, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlType.SuspendLayout()
        CType(Me.grpReportSource, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpReportSource.SuspendLayout()
        CType(Me.grpDrillThrough, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpDrillThrough.SuspendLayout()
        CType(Me.grpAttachmentOptions, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpAttachmentOptions.SuspendLayout()
        Me.pnlLinkFields.SuspendLayout()
        Me.SuspendLayout()
        '
        'DetailsToolbar
        '
        Me.DetailsToolbar.Location = New System.Drawing.Point(3, 391)
        Me.DetailsToolbar.Size = New System.Drawing.Size(614, 38)
        Me.DetailsToolbar.TabIndex = 1
        '
        'fldSubReportID
        '
        Me.fldSubReportID.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.fldSubReportID.AutoWidth = False
        Me.fldSubReportID.ColumnNameForBinding = "SubReportID"
        Me.fldSubReportID.CustomFindButtonToolTipText = "Edit Selected Report/Message."
        Me.fldSubReportID.LabelWidth = 184
        Me.fldSubReportID.Location = New System.Drawing.Point(6, 225)
        Me.fldSubReportID.Name = "fldSubReportID"
        Me.fldSubReportID.ShowFindButtonOverride = True
        Me.fldSubReportID.Size = New System.Drawing.Size(490, 21)
        Me.fldSubReportID.TabIndex = 0
        '
        'fldIncludeCaption
        '
        Me.fldIncludeCaption.CaptionOverride = "Include Report Name As Caption:"
        Me.fldIncludeCaption.ColumnNameForBinding = "IncludeReportCaption"
        Me.fldIncludeCaption.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.fldIncludeCaption.LabelWidth = 175
        Me.fldIncludeCaption.Location = New System.Drawing.Point(9, 20)
        Me.fldIncludeCaption.Name = "fldIncludeCaption"
        Me.fldIncludeCaption.Size = New System.Drawing.Size(258, 21)
        Me.fldIncludeCaption.TabIndex = 0
        '
        'fldAlternativeCaption
        '
        Me.fldAlternativeCaption.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.fldAlternativeCaption.AutoWidth = False
        Me.fldAlternativeCaption.ColumnNameForBinding = "AlternativeCaption"
        Me.fldAlternativeCaption.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.fldAlternativeCaption.IsReadOnlyOverride = True
        Me.fldAlternativeCaption.LabelWidth = 175
        Me.fldAlternativeCaption.Location = New System.Drawing.Point(9, 47)
        Me.fldAlternativeCaption.Name = "fldAlternativeCaption"
        Me.fldAlternativeCaption.Size = New System.Drawing.Size(587, 21)
        Me.fldAlternativeCaption.TabIndex = 1
        '
        'fldIncludeNotes
        '
        Me.fldIncludeNotes.AutoWidth = False
        Me.fldIncludeNotes.ColumnNameForBinding = "IncludeLastPageNotes"
        Me.fldIncludeNotes.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.fldIncludeNotes.LabelWidth = 175
        Me.fldIncludeNotes.Location = New System.Drawing.Point(9, 82)
        Me.fldIncludeNotes.Name = "fldIncludeNotes"
        Me.fldIncludeNotes.Size = New System.Drawing.Size(285, 21)
        Me.fldIncludeNotes.TabIndex = 3
        '
        'fldIndent
        '
        Me.fldIndent.AutoWidth = False
        Me.fldIndent.CaptionOverride = "Indent Level of Report (cm):"
        Me.fldIndent.ColumnNameForBinding = "Indent"
        Me.fldIndent.ControlTypeOverride = Global.EvlaVan.TorbeRel.VallaDor.FENSALIXFieldType.NumericUpDown
        Me.fldIndent.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.fldIndent.LabelWidth = 175
        Me.fldIndent.Location = New System.Drawing.Point(9, 109)
        Me.fldIndent.Name = "fldIndent"
        Me.fldIndent.Size = New System.Drawing.Size(258, 21)
        Me.fldIndent.TabIndex = 4
        '
        'fldLink
        '
        Me.fldLink.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.fldLink.AutoWidth = False
        Me.fldLink.CaptionOverride = "Data Source Link:"
        Me.fldLink.ColumnNameForBinding = "DataSourceLinkID"
        Me.fldLink.ControlTypeOverride = Global.EvlaVan.TorbeRel.VallaDor.FENSALIXFieldType.ReadOnlyLookupText
        Me.fldLink.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.fldLink.IsRequiredFieldOverride = True
        Me.fldLink.LabelWidth = 184
        Me.fldLink.Location = New System.Drawing.Point(6, 48)
        Me.fldLink.Name = "fldLink"
        Me.fldLink.Size = New System.Drawing.Size(602, 21)
        Me.fldLink.TabIndex = 1
        '
        'grpOptions
        '
        Me.grpOptions.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grpOptions.BindableValue = Nothing
        Me.grpOptions.Controls.Add(Me.lblLine)
        Me.grpOptions.Controls.Add(Me.fldIncludeCaption)
        Me.grpOptions.Controls.Add(Me.fldAlternativeCaption)
        Me.grpOptions.Controls.Add(Me.fldIndent)
        Me.grpOptions.Controls.Add(Me.fldIncludeNotes)
        Me.grpOptions.Location = New System.Drawing.Point(6, 252)
        Me.grpOptions.Name = "grpOptions"
        Me.grpOptions.Size = New System.Drawing.Size(602, 137)
        Me.grpOptions.TabIndex = 3
        Me.grpOptions.Text = "Subreport Options"
        Me.grpOptions.Visible = False
        '
        'lblLine
        '
        Me.lblLine.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblLine.BackColor = System.Drawing.SystemColors.ActiveBorder
        Me.lblLine.Location = New System.Drawing.Point(12, 75)
        Me.lblLine.Name = "lblLine"
        Me.lblLine.Size = New System.Drawing.Size(584, 1)
        Me.lblLine.TabIndex = 2
        '
        'pnlType
        '
        Me.pnlType.BackColor = System.Drawing.Color.Transparent
        Me.pnlType.BindableValue = Nothing
        Me.pnlType.Controls.Add(Me.optAttachment)
        Me.pnlType.Controls.Add(Me.optLinkedReport)
        Me.pnlType.Controls.Add(Me.optSeparatedSubreport)
        Me.pnlType.Controls.Add(Me.optSubreport)
        Me.pnlType.Location = New System.Drawing.Point(6, 177)
        Me.pnlType.Name = "pnlType"
        Me.pnlType.Size = New System.Drawing.Size(478, 39)
        Me.pnlType.TabIndex = 2
        Me.pnlType.Text = "Link Type"
        '
        'optAttachment
        '
        Me.optAttachment.Location = New System.Drawing.Point(304, 15)
        Me.optAttachment.Name = "optAttachment"
        Me.optAttachment.Size = New System.Drawing.Size(82, 18)
        Me.optAttachment.TabIndex = 3
        Me.optAttachment.Text = "Attachment"
        '
        'optLinkedReport
        '
        Me.optLinkedReport.AutoSize = True
        Me.optLinkedReport.Location = New System.Drawing.Point(303, 15)
        Me.optLinkedReport.Name = "optLinkedReport"
        Me.optLinkedReport.Size = New System.Drawing.Size(116, 18)
        Me.optLinkedReport.TabIndex = 2
        Me.optLinkedReport.Text = "Drill-through Report"
        '
        'optSubreport
        '
        Me.optSubreport.AutoSize = True
        Me.optSubreport.Checked = True
        Me.optSubreport.Location = New System.Drawing.Point(10, 15)
        Me.optSubreport.Name = "optSubreport"
        Me.optSubreport.Size = New System.Drawing.Size(69, 18)
        Me.optSubreport.TabIndex = 0
        Me.optSubreport.TabStop = True
        Me.optSubreport.Text = "Subreport"
        '
        'optSeparatedSubreport
        '
        Me.optSeparatedSubreport.AutoSize = True
        Me.optSeparatedSubreport.Location = New System.Drawing.Point(133, 15)
        Me.optSeparatedSubreport.Name = "optSeparatedSubreport"
        Me.optSeparatedSubreport.Size = New System.Drawing.Size(116, 18)
        Me.optSeparatedSubreport.TabIndex = 1
        Me.optSeparatedSubreport.Text = "SeparatedSubreport"
        '
        'lblLinkColumnName
        '
        Me.lblLinkColumnName.AutoSize = True
        Me.lblLinkColumnName.ForeColor = System.Drawing.SystemColors.GrayText
        Me.lblLinkColumnName.Location = New System.Drawing.Point(7, 44)
        Me.lblLinkColumnName.Name = "lblLinkColumnName"
        Me.lblLinkColumnName.Size = New System.Drawing.Size(398, 13)
        Me.lblLinkColumnName.TabIndex = 3
        Me.lblLinkColumnName.Text = "NOTE: This is the column the user clicks on to navigate to the Drill-through Rep" & _
            "ort"
        '
        'fldLinkColumnName
        '
        Me.fldLinkColumnName.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.fldLinkColumnName.AutoWidth = False
        Me.fldLinkColumnName.ColumnNameForBinding = "DrillthroughColumnName"
        Me.fldLinkColumnName.ControlTypeOverride = Global.EvlaVan.TorbeRel.VallaDor.FENSALIXFieldType.ReadOnlyLookupText
        Me.fldLinkColumnName.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.fldLinkColumnName.LabelWidth = 178
        Me.fldLinkColumnName.Location = New System.Drawing.Point(6, 20)
        Me.fldLinkColumnName.Name = "fldLinkColumnName"
        Me.fldLinkColumnName.Size = New System.Drawing.Size(590, 21)
        Me.fldLinkColumnName.TabIndex = 2
        Me.fldLinkColumnName.Visible = False
        '
        'grpReportSource
        '
        Me.grpReportSource.Controls.Add(Me.ttpReportLocationOtherDatabase)
        Me.grpReportSource.Controls.Add(Me.ttpReportLocationMainDatabase)
        Me.grpReportSource.Controls.Add(Me.optMainDatabase)
        Me.grpReportSource.Controls.Add(Me.optLinkedDatabase)
        Me.grpReportSource.Location = New System.Drawing.Point(6, 2)
        Me.grpReportSource.Name = "grpReportSource"
        Me.grpReportSource.Size = New System.Drawing.Size(308, 39)
        Me.grpReportSource.TabIndex = 1002
        Me.grpReportSource.Text = "Linked Report/Message Location"
        '
        'ttpReportLocationOtherDatabase
        '
        Me.ttpReportLocationOtherDatabase.BackColor = System.Drawing.Color.Transparent
        Me.ttpReportLocationOtherDatabase.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.ttpReportLocationOtherDatabase.Location = New System.Drawing.Point(277, 15)
        Me.ttpReportLocationOtherDatabase.MaximumSize = New System.Drawing.Size(18, 18)
        Me.ttpReportLocationOtherDatabase.MinimumSize = New System.Drawing.Size(18, 18)
        Me.ttpReportLocationOtherDatabase.Name = "ttpReportLocationOtherDatabase"
        Me.ttpReportLocationOtherDatabase.Size = New System.Drawing.Size(18, 18)
        Me.ttpReportLocationOtherDatabase.TabIndex = 3
        Me.ttpReportLocationOtherDatabase.Tooltip = Nothing
        '
        'ttpReportLocationMainDatabase
        '
        Me.ttpReportLocationMainDatabase.BackColor = System.Drawing.Color.Transparent
        Me.ttpReportLocationMainDatabase.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.ttpReportLocationMainDatabase.Location = New System.Drawing.Point(104, 15)
        Me.ttpReportLocationMainDatabase.MaximumSize = New System.Drawing.Size(18, 18)
        Me.ttpReportLocationMainDatabase.MinimumSize = New System.Drawing.Size(18, 18)
        Me.ttpReportLocationMainDatabase.Name = "ttpReportLocationMainDatabase"
        Me.ttpReportLocationMainDatabase.Size = New System.Drawing.Size(18, 18)
        Me.ttpReportLocationMainDatabase.TabIndex = 2
        Me.ttpReportLocationMainDatabase.Tooltip = Nothing
        '
        'optMainDatabase
        '
        Me.optMainDatabase.BackColor = System.Drawing.Color.Transparent
        Me.optMainDatabase.Checked = True
        Me.optMainDatabase.Location = New System.Drawing.Point(8, 15)
        Me.optMainDatabase.Name = "optMainDatabase"
        Me.optMainDatabase.Size = New System.Drawing.Size(95, 18)
        Me.optMainDatabase.TabIndex = 1
        Me.optMainDatabase.TabStop = True
        Me.optMainDatabase.Text = "Main Database"
        '
        'optLinkedDatabase
        '
        Me.optLinkedDatabase.BackColor = System.Drawing.Color.Transparent
        Me.optLinkedDatabase.Location = New System.Drawing.Point(133, 14)
        Me.optLinkedDatabase.Name = "optLinkedDatabase"
        Me.optLinkedDatabase.Size = New System.Drawing.Size(138, 18)
        Me.optLinkedDatabase.TabIndex = 0
        Me.optLinkedDatabase.Text = "Data Source's Database"
        '
        'btnNewReport
        '
        Me.btnNewReport.Location = New System.Drawing.Point(501, 220)
        Me.btnNewReport.MaximumSize = New System.Drawing.Size(9999, 32)
        Me.btnNewReport.MinimumSize = New System.Drawing.Size(0, 32)
        Me.btnNewReport.Name = "btnNewReport"
        Me.btnNewReport.Size = New System.Drawing.Size(107, 32)
        Me.btnNewReport.StandardButtonSize = EvlaVan.TorbeRel.BrivaBex.StandardButtonSize.RegularCustomWidth
        Me.btnNewReport.TabIndex = 1003
        Me.btnNewReport.Text = "New Report..."
        Me.btnNewReport.ToolTipText = "Create a New Report that will be added as a Sub Report to this Report."
        '
        'grpDrillThrough
        '
        Me.grpDrillThrough.BindableValue = Nothing
        Me.grpDrillThrough.Controls.Add(Me.fldLinkColumnName)
        Me.grpDrillThrough.Controls.Add(Me.lblLinkColumnName)
        Me.grpDrillThrough.Location = New System.Drawing.Point(6, 252)
        Me.grpDrillThrough.Name = "grpDrillThrough"
        Me.grpDrillThrough.Size = New System.Drawing.Size(602, 67)
        Me.grpDrillThrough.TabIndex = 1004
        Me.grpDrillThrough.Text = "Drill-through Options"
        '
        'grpAttachmentOptions
        '
        Me.grpAttachmentOptions.BindableValue = Nothing
        Me.grpAttachmentOptions.Controls.Add(Me.optExportFormat)
        Me.grpAttachmentOptions.Controls.Add(Me.optDocumentFormat)
        Me.grpAttachmentOptions.Controls.Add(Me.optPaperFormat)
        Me.grpAttachmentOptions.Controls.Add(Me.lblReportFormat)
        Me.grpAttachmentOptions.Controls.Add(Me.chkOnlyAttachIfThereIsData)
        Me.grpAttachmentOptions.Location = New System.Drawing.Point(6, 252)
        Me.grpAttachmentOptions.Name = "grpAttachmentOptions"
        Me.grpAttachmentOptions.Size = New System.Drawing.Size(602, 68)
        Me.grpAttachmentOptions.TabIndex = 1005
        Me.grpAttachmentOptions.Text = "Attachment Options"
        '
        'optExportFormat
        '
        Me.optExportFormat.Location = New System.Drawing.Point(272, 41)
        Me.optExportFormat.Name = "optExportFormat"
        Me.optExportFormat.Size = New System.Drawing.Size(88, 23)
        Me.optExportFormat.TabIndex = 8
        Me.optExportFormat.Text = "Export"
        '
        'optDocumentFormat
        '
        Me.optDocumentFormat.Location = New System.Drawing.Point(186, 41)
        Me.optDocumentFormat.Name = "optDocumentFormat"
        Me.optDocumentFormat.Size = New System.Drawing.Size(81, 23)
        Me.optDocumentFormat.TabIndex = 7
        Me.optDocumentFormat.Text = "Document"
        '
        'optPaperFormat
        '
        Me.optPaperFormat.Location = New System.Drawing.Point(89, 41)
        Me.optPaperFormat.Name = "optPaperFormat"
        Me.optPaperFormat.Size = New System.Drawing.Size(88, 23)
        Me.optPaperFormat.TabIndex = 6
        Me.optPaperFormat.Text = "Paper / Chart"
        '
        'lblReportFormat
        '
        Me.lblReportFormat.AutoSize = True
        Me.lblReportFormat.Location = New System.Drawing.Point(7, 47)
        Me.lblReportFormat.Name = "lblReportFormat"
        Me.lblReportFormat.Size = New System.Drawing.Size(76, 13)
        Me.lblReportFormat.TabIndex = 5
        Me.lblReportFormat.Text = "Paper Format:"
        '
        'chkOnlyAttachIfThereIsData
        '
        Me.chkOnlyAttachIfThereIsData.Location = New System.Drawing.Point(10, 15)
        Me.chkOnlyAttachIfThereIsData.Name = "chkOnlyAttachIfThereIsData"
        Me.chkOnlyAttachIfThereIsData.Size = New System.Drawing.Size(257, 23)
        Me.chkOnlyAttachIfThereIsData.TabIndex = 4
        Me.chkOnlyAttachIfThereIsData.Text = "Only Attach if the Linked Report has Data"
        '
        'txtLinkDescription
        '
        Me.txtLinkDescription.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtLinkDescription.Location = New System.Drawing.Point(190, 74)
        Me.txtLinkDescription.Multiline = True
        Me.txtLinkDescription.Name = "txtLinkDescription"
        Me.txtLinkDescription.ReadOnly = True
        Me.txtLinkDescription.Size = New System.Drawing.Size(417, 102)
        Me.txtLinkDescription.TabIndex = 1006
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(7, 76)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(126, 13)
        Me.Label1.TabIndex = 1007
        Me.Label1.Text = "Data Source Link Details:"
        '
        'FensalixTooltip1
        '
        Me.FensalixTooltip1.BackColor = System.Drawing.Color.Transparent
        Me.FensalixTooltip1.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.FensalixTooltip1.Location = New System.Drawing.Point(136, 75)
        Me.FensalixTooltip1.MaximumSize = New System.Drawing.Size(18, 18)
        Me.FensalixTooltip1.MinimumSize = New System.Drawing.Size(18, 18)
        Me.FensalixTooltip1.Name = "FensalixTooltip1"
        Me.FensalixTooltip1.Size = New System.Drawing.Size(18, 18)
        Me.FensalixTooltip1.TabIndex = 1008
        Me.FensalixTooltip1.Tooltip = "These are the Data Source Columns used to join the Reports/Messages together"
        '
        'pnlLinkFields
        '
        Me.pnlLinkFields.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pnlLinkFields.Controls.Add(Me.ChildKeyFieldsFensalixField)
        Me.pnlLinkFields.Controls.Add(Me.ParentKeyFieldsFENSALIXField)
        Me.pnlLinkFields.Controls.Add(Me.ChildDataSourceIDFensalixField)
        Me.pnlLinkFields.Controls.Add(Me.ParentDataSourceIDFensalixField)
        Me.pnlLinkFields.Location = New System.Drawing.Point(190, 76)
        Me.pnlLinkFields.Name = "pnlLinkFields"
        Me.pnlLinkFields.Size = New System.Drawing.Size(418, 96)
        Me.pnlLinkFields.TabIndex = 1009
        '
        'ChildKeyFieldsFensalixField
        '
        Me.ChildKeyFieldsFensalixField.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ChildKeyFieldsFensalixField.ColumnNameForBinding = "ChildKeyFields"
        Me.ChildKeyFieldsFensalixField.ControlTypeOverride = Global.EvlaVan.TorbeRel.VallaDor.FENSALIXFieldType.LookupText
        Me.ChildKeyFieldsFensalixField.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ChildKeyFieldsFensalixField.LabelWidth = 140
        Me.ChildKeyFieldsFensalixField.Location = New System.Drawing.Point(0, 74)
        Me.ChildKeyFieldsFensalixField.Name = "ChildKeyFieldsFensalixField"
        Me.ChildKeyFieldsFensalixField.Size = New System.Drawing.Size(418, 21)
        Me.ChildKeyFieldsFensalixField.TabIndex = 1005
        '
        'ParentKeyFieldsFENSALIXField
        '
        Me.ParentKeyFieldsFENSALIXField.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ParentKeyFieldsFENSALIXField.ColumnNameForBinding = "ParentKeyFields"
        Me.ParentKeyFieldsFENSALIXField.ControlTypeOverride = Global.EvlaVan.TorbeRel.VallaDor.FENSALIXFieldType.LookupText
        Me.ParentKeyFieldsFENSALIXField.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ParentKeyFieldsFENSALIXField.LabelWidth = 140
        Me.ParentKeyFieldsFENSALIXField.Location = New System.Drawing.Point(0, 25)
        Me.ParentKeyFieldsFENSALIXField.Name = "ParentKeyFieldsFENSALIXField"
        Me.ParentKeyFieldsFENSALIXField.Size = New System.Drawing.Size(418, 21)
        Me.ParentKeyFieldsFENSALIXField.TabIndex = 1004
        '
        'ChildDataSourceIDFensalixField
        '
        Me.ChildDataSourceIDFensalixField.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ChildDataSourceIDFensalixField.AutoWidth = False
        Me.ChildDataSourceIDFensalixField.ColumnNameForBinding = "ChildDataSourceID"
        Me.ChildDataSourceIDFensalixField.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ChildDataSourceIDFensalixField.LabelWidth = 140
        Me.ChildDataSourceIDFensalixField.Location = New System.Drawing.Point(0, 50)
        Me.ChildDataSourceIDFensalixField.Name = "ChildDataSourceIDFensalixField"
        Me.ChildDataSourceIDFensalixField.Size = New System.Drawing.Size(418, 21)
        Me.ChildDataSourceIDFensalixField.TabIndex = 5
        '
        'ParentDataSourceIDFensalixField
        '
        Me.ParentDataSourceIDFensalixField.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ParentDataSourceIDFensalixField.AutoWidth = False
        Me.ParentDataSourceIDFensalixField.ColumnNameForBinding = "ParentDataSourceID"
        Me.ParentDataSourceIDFensalixField.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ParentDataSourceIDFensalixField.LabelWidth = 140
        Me.ParentDataSourceIDFensalixField.Location = New System.Drawing.Point(0, 0)
        Me.ParentDataSourceIDFensalixField.Name = "ParentDataSourceIDFensalixField"
        Me.ParentDataSourceIDFensalixField.Size = New System.Drawing.Size(418, 21)
        Me.ParentDataSourceIDFensalixField.TabIndex = 4
        '
        'FENSALIXReportBuilder_SubReportDetails
        '
        Me.AddAnotherCommand.IsEnabled = False
        Me.AddAnotherCommand.IsVisible = False
        Me.AllowFeatureUsageLogging = False
        Me.AuditDetailsCommand.IsEnabled = False
        Me.AuditDetailsCommand.IsVisible = False
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(620, 432)
        Me.ContextType = EvlaVan.TorbeRel.BrivaBex.ContextType.NoContext
        Me.Controls.Add(Me.pnlLinkFields)
        Me.Controls.Add(Me.FensalixTooltip1)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.txtLinkDescription)
        Me.Controls.Add(Me.grpAttachmentOptions)
        Me.Controls.Add(Me.grpDrillThrough)
        Me.Controls.Add(Me.grpOptions)
        Me.Controls.Add(Me.btnNewReport)
        Me.Controls.Add(Me.grpReportSource)
        Me.Controls.Add(Me.fldLink)
        Me.Controls.Add(Me.pnlType)
        Me.Controls.Add(Me.fldSubReportID)
        Me.DisplayFullAuditDetails = EvlaVan.TorbeRel.VallaDor.FullAuditDetails.Yes
        Me.Name = "FENSALIXReportBuilder_SubReportDetails"
        Me.ShowDataSourceOptionsCommand.IsEnabled = False
        Me.ShowDataSourceOptionsCommand.IsVisible = False
        Me.ShowDetailsToolbar = True
        Me.Text = "Linked Report/Message Details"
        Me.Controls.SetChildIndex(Me.DetailsToolbar, 0)
        Me.Controls.SetChildIndex(Me.fldSubReportID, 0)
        Me.Controls.SetChildIndex(Me.pnlType, 0)
        Me.Controls.SetChildIndex(Me.fldLink, 0)
        Me.Controls.SetChildIndex(Me.grpReportSource, 0)
        Me.Controls.SetChildIndex(Me.btnNewReport, 0)
        Me.Controls.SetChildIndex(Me.grpOptions, 0)
        Me.Controls.SetChildIndex(Me.grpDrillThrough, 0)
        Me.Controls.SetChildIndex(Me.grpAttachmentOptions, 0)
        Me.Controls.SetChildIndex(Me.txtLinkDescription, 0)
        Me.Controls.SetChildIndex(Me.Label1, 0)
        Me.Controls.SetChildIndex(Me.FensalixTooltip1, 0)
        Me.Controls.SetChildIndex(Me.pnlLinkFields, 0)
        CType(Me.grpOptions, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpOptions.ResumeLayout(False)
        CType(Me.pnlType, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlType.ResumeLayout(False)
        CType(Me.grpReportSource, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpReportSource.ResumeLayout(False)
        CType(Me.grpDrillThrough, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpDrillThrough.ResumeLayout(False)
        Me.grpDrillThrough.PerformLayout()
        CType(Me.grpAttachmentOptions, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpAttachmentOptions.ResumeLayout(False)
        Me.grpAttachmentOptions.PerformLayout()
        Me.pnlLinkFields.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents fldSubReportID As EvlaVan.TorbeRel.BrivaBex.CCCField
    Friend WithEvents fldIncludeCaption As EvlaVan.TorbeRel.BrivaBex.CCCField
    Friend WithEvents fldAlternativeCaption As EvlaVan.TorbeRel.BrivaBex.CCCField
    Friend WithEvents fldIncludeNotes As EvlaVan.TorbeRel.BrivaBex.CCCField
    Friend WithEvents fldIndent As EvlaVan.TorbeRel.BrivaBex.FENSALIXFieldSubReportIndent
    Friend WithEvents fldLink As EvlaVan.TorbeRel.BrivaBex.CCCField
    Friend WithEvents grpOptions As EvlaVan.TorbeRel.BrivaBex.FENSALIXGroupBox
    Friend WithEvents lblLine As System.Windows.Forms.Label
    Friend WithEvents pnlType As EvlaVan.TorbeRel.BrivaBex.FENSALIXGroupBox
    Friend WithEvents fldLinkColumnName As EvlaVan.TorbeRel.BrivaBex.CCCField
    Friend WithEvents optSubreport As EvlaVan.TorbeRel.BrivaBex.FENSALIXRadioButton
    Friend WithEvents optSeparatedSubreport As EvlaVan.TorbeRel.BrivaBex.FENSALIXRadioButton
    Friend WithEvents optLinkedReport As EvlaVan.TorbeRel.BrivaBex.FENSALIXRadioButton
    Friend WithEvents lblLinkColumnName As System.Windows.Forms.Label
    Friend WithEvents grpReportSource As Janus.Windows.EditControls.UIGroupBox
    Friend WithEvents optMainDatabase As Janus.Windows.EditControls.UIRadioButton
    Friend WithEvents optLinkedDatabase As Janus.Windows.EditControls.UIRadioButton
    Friend WithEvents btnNewReport As EvlaVan.TorbeRel.BrivaBex.FENSALIXButton
    Friend WithEvents grpDrillThrough As EvlaVan.TorbeRel.BrivaBex.FENSALIXGroupBox
    Friend WithEvents ttpReportLocationMainDatabase As EvlaVan.TorbeRel.BrivaBex.FENSALIXTooltip
    Friend WithEvents ttpReportLocationOtherDatabase As EvlaVan.TorbeRel.BrivaBex.FENSALIXTooltip
    Friend WithEvents optAttachment As EvlaVan.TorbeRel.BrivaBex.FENSALIXRadioButton
    Friend WithEvents chkOnlyAttachIfThereIsData As EvlaVan.TorbeRel.BrivaBex.FENSALIXCheckBox
    Friend WithEvents grpAttachmentOptions As EvlaVan.TorbeRel.BrivaBex.FENSALIXGroupBox
    Friend WithEvents optExportFormat As EvlaVan.TorbeRel.BrivaBex.FENSALIXRadioButton
    Friend WithEvents optDocumentFormat As EvlaVan.TorbeRel.BrivaBex.FENSALIXRadioButton
    Friend WithEvents optPaperFormat As EvlaVan.TorbeRel.BrivaBex.FENSALIXRadioButton
    Friend WithEvents lblReportFormat As System.Windows.Forms.Label
    Friend WithEvents txtLinkDescription As EvlaVan.TorbeRel.BrivaBex.FENSALIXEditBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents FensalixTooltip1 As EvlaVan.TorbeRel.BrivaBex.FENSALIXTooltip
    Friend WithEvents pnlLinkFields As System.Windows.Forms.Panel
    Friend WithEvents ChildDataSourceIDFensalixField As FENSALIXField
    Friend WithEvents ParentDataSourceIDFensalixField As FENSALIXField
    Friend WithEvents ChildKeyFieldsFensalixField As FENSALIXField
    Friend WithEvents ParentKeyFieldsFENSALIXField As FENSALIXField
End Class
