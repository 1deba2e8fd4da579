<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FENSALIXReportBuilderStep_ExportLayout
    Inherits BrivaBex.FENSALIXBaseReportBuilderWizardStep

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
        Dim UIComboBoxItem1 As Janus.Windows.EditControls.UIComboBoxItem = New Janus.Windows.EditControls.UIComboBoxItem()
        Dim UIComboBoxItem2 As Janus.Windows.EditControls.UIComboBoxItem = New Janus.Windows.EditControls.UIComboBoxItem()
        Me.grpExportType = New Janus.Windows.EditControls.UIGroupBox()
        Me.optExcel = New Janus.Windows.EditControls.UIRadioButton()
        Me.optXML = New Janus.Windows.EditControls.UIRadioButton()
        Me.optOtherDelimited = New Janus.Windows.EditControls.UIRadioButton()
        Me.optCSV = New Janus.Windows.EditControls.UIRadioButton()
        Me.pnlCSV = New System.Windows.Forms.Panel()
        Me.chkUseQuotes = New Janus.Windows.EditControls.UICheckBox()
        Me.chkIncludeHeaders = New Janus.Windows.EditControls.UICheckBox()
        Me.pnlOther = New System.Windows.Forms.Panel()
        Me.lblSaveAs = New System.Windows.Forms.Label()
        Me.txtSaveAs = New EvlaVan.TorbeRel.BrivaBex.FENSALIXEditBox()
        Me.lblColumnDelimiter = New System.Windows.Forms.Label()
        Me.cboColumnDelimiter = New Janus.Windows.EditControls.UIComboBox()
        Me.grpXMLOptions = New Janus.Windows.EditControls.UIGroupBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.txtRowName = New EvlaVan.TorbeRel.BrivaBex.FENSALIXEditBox()
        Me.lblDocElementName = New System.Windows.Forms.Label()
        Me.txtDocName = New EvlaVan.TorbeRel.BrivaBex.FENSALIXEditBox()
        Me.optElements = New Janus.Windows.EditControls.UIRadioButton()
        Me.optAttributes = New Janus.Windows.EditControls.UIRadioButton()
        Me.grpExcelFormattingOptions = New EvlaVan.TorbeRel.BrivaBex.FENSALIXGroupBox()
        Me.lblSheetName = New System.Windows.Forms.Label()
        Me.txtSheetName = New EvlaVan.TorbeRel.BrivaBex.FENSALIXEditBox()
        Me.grpDelimitedOptions = New Janus.Windows.EditControls.UIGroupBox()
        Me.lblInfoSheetName = New EvlaVan.TorbeRel.BrivaBex.FENSALIXTooltip()
        CType(Me.grpExportType, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpExportType.SuspendLayout()
        Me.pnlCSV.SuspendLayout()
        Me.pnlOther.SuspendLayout()
        CType(Me.grpXMLOptions, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpXMLOptions.SuspendLayout()
        CType(Me.grpExcelFormattingOptions, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpExcelFormattingOptions.SuspendLayout()
        CType(Me.grpDelimitedOptions, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpDelimitedOptions.SuspendLayout()
        Me.SuspendLayout()
        '
        'grpExportType
        '
        Me.grpExportType.Controls.Add(Me.optExcel)
        Me.grpExportType.Controls.Add(Me.optXML)
        Me.grpExportType.Controls.Add(Me.optOtherDelimited)
        Me.grpExportType.Controls.Add(Me.optCSV)
        Me.grpExportType.Location = New System.Drawing.Point(8, 6)
        Me.grpExportType.Name = "grpExportType"
        Me.grpExportType.Size = New System.Drawing.Size(376, 50)
        Me.grpExportType.TabIndex = 0
        Me.grpExportType.Text = "Export Type"
        '
        'optExcel
        '
        Me.optExcel.Location = New System.Drawing.Point(315, 17)
        Me.optExcel.Name = "optExcel"
        Me.optExcel.Size = New System.Drawing.Size(51, 23)
        Me.optExcel.TabIndex = 3
        Me.optExcel.Text = "Excel"
        Me.optExcel.ToolTipText = "Export as an Excel file"
        '
        'optXML
        '
        Me.optXML.Location = New System.Drawing.Point(258, 17)
        Me.optXML.Name = "optXML"
        Me.optXML.Size = New System.Drawing.Size(51, 23)
        Me.optXML.TabIndex = 2
        Me.optXML.Text = "XML"
        Me.optXML.ToolTipText = "Export as a XML file"
        '
        'optOtherDelimited
        '
        Me.optOtherDelimited.Location = New System.Drawing.Point(154, 17)
        Me.optOtherDelimited.Name = "optOtherDelimited"
        Me.optOtherDelimited.Size = New System.Drawing.Size(104, 23)
        Me.optOtherDelimited.TabIndex = 1
        Me.optOtherDelimited.Text = "Other Delimited"
        Me.optOtherDelimited.ToolTipText = "Customise how the separate fields are delimited"
        '
        'optCSV
        '
        Me.optCSV.Checked = True
        Me.optCSV.Location = New System.Drawing.Point(9, 17)
        Me.optCSV.Name = "optCSV"
        Me.optCSV.Size = New System.Drawing.Size(145, 23)
        Me.optCSV.TabIndex = 0
        Me.optCSV.TabStop = True
        Me.optCSV.Text = "Comma Delimited (*.csv)"
        Me.optCSV.ToolTipText = "Export as a Comma Delimited format file"
        '
        'pnlCSV
        '
        Me.pnlCSV.Controls.Add(Me.chkUseQuotes)
        Me.pnlCSV.Controls.Add(Me.chkIncludeHeaders)
        Me.pnlCSV.Location = New System.Drawing.Point(9, 19)
        Me.pnlCSV.Name = "pnlCSV"
        Me.pnlCSV.Size = New System.Drawing.Size(191, 49)
        Me.pnlCSV.TabIndex = 1
        '
        'chkUseQuotes
        '
        Me.chkUseQuotes.Location = New System.Drawing.Point(2, 24)
        Me.chkUseQuotes.Name = "chkUseQuotes"
        Me.chkUseQuotes.Size = New System.Drawing.Size(186, 23)
        Me.chkUseQuotes.TabIndex = 1
        Me.chkUseQuotes.Text = "Enclose text fields with quotes"
        Me.chkUseQuotes.ToolTipText = "All text fields are enclosed in quotes"
        '
        'chkIncludeHeaders
        '
        Me.chkIncludeHeaders.Location = New System.Drawing.Point(2, 2)
        Me.chkIncludeHeaders.Name = "chkIncludeHeaders"
        Me.chkIncludeHeaders.Size = New System.Drawing.Size(186, 23)
        Me.chkIncludeHeaders.TabIndex = 0
        Me.chkIncludeHeaders.Text = "Include column names in first row"
        Me.chkIncludeHeaders.ToolTipText = "At the top of the exported file - Include the column names"
        '
        'pnlOther
        '
        Me.pnlOther.Controls.Add(Me.lblSaveAs)
        Me.pnlOther.Controls.Add(Me.txtSaveAs)
        Me.pnlOther.Controls.Add(Me.lblColumnDelimiter)
        Me.pnlOther.Controls.Add(Me.cboColumnDelimiter)
        Me.pnlOther.Location = New System.Drawing.Point(9, 69)
        Me.pnlOther.Name = "pnlOther"
        Me.pnlOther.Size = New System.Drawing.Size(263, 57)
        Me.pnlOther.TabIndex = 2
        '
        'lblSaveAs
        '
        Me.lblSaveAs.AutoSize = True
        Me.lblSaveAs.Location = New System.Drawing.Point(3, 31)
        Me.lblSaveAs.Name = "lblSaveAs"
        Me.lblSaveAs.Size = New System.Drawing.Size(147, 13)
        Me.lblSaveAs.TabIndex = 3
        Me.lblSaveAs.Text = "Save as type (File extension)"
        '
        'txtSaveAs
        '
        Me.txtSaveAs.Location = New System.Drawing.Point(166, 28)
        Me.txtSaveAs.Name = "txtSaveAs"
        Me.txtSaveAs.Size = New System.Drawing.Size(94, 21)
        Me.txtSaveAs.TabIndex = 5
        '
        'lblColumnDelimiter
        '
        Me.lblColumnDelimiter.AutoSize = True
        Me.lblColumnDelimiter.Location = New System.Drawing.Point(3, 5)
        Me.lblColumnDelimiter.Name = "lblColumnDelimiter"
        Me.lblColumnDelimiter.Size = New System.Drawing.Size(163, 13)
        Me.lblColumnDelimiter.TabIndex = 5
        Me.lblColumnDelimiter.Text = "Delimiter that separates columns"
        '
        'cboColumnDelimiter
        '
        UIComboBoxItem1.FormatStyle.Alpha = 0
        UIComboBoxItem1.IsSeparator = False
        UIComboBoxItem1.Text = ", (Comma)"
        UIComboBoxItem1.Value = ","
        UIComboBoxItem2.FormatStyle.Alpha = 0
        UIComboBoxItem2.IsSeparator = False
        UIComboBoxItem2.Text = "Tab"
        UIComboBoxItem2.Value = Global.Microsoft.VisualBasic.ChrW(9)
        Me.cboColumnDelimiter.Items.AddRange(New Janus.Windows.EditControls.UIComboBoxItem() {UIComboBoxItem1, UIComboBoxItem2})
        Me.cboColumnDelimiter.Location = New System.Drawing.Point(166, 2)
        Me.cboColumnDelimiter.Name = "cboColumnDelimiter"
        Me.cboColumnDelimiter.Size = New System.Drawing.Size(94, 21)
        Me.cboColumnDelimiter.TabIndex = 0
        '
        'grpXMLOptions
        '
        Me.grpXMLOptions.Controls.Add(Me.Label1)
        Me.grpXMLOptions.Controls.Add(Me.Label2)
        Me.grpXMLOptions.Controls.Add(Me.txtRowName)
        Me.grpXMLOptions.Controls.Add(Me.lblDocElementName)
        Me.grpXMLOptions.Controls.Add(Me.txtDocName)
        Me.grpXMLOptions.Controls.Add(Me.optElements)
        Me.grpXMLOptions.Controls.Add(Me.optAttributes)
        Me.grpXMLOptions.Location = New System.Drawing.Point(7, 68)
        Me.grpXMLOptions.Name = "grpXMLOptions"
        Me.grpXMLOptions.Size = New System.Drawing.Size(377, 173)
        Me.grpXMLOptions.TabIndex = 3
        Me.grpXMLOptions.Text = "XML Formatting Options"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(9, 87)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(328, 13)
        Me.Label1.TabIndex = 10
        Me.Label1.Text = "Optional Element Names (NOTE: Space characters will be removed)"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(9, 144)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(99, 13)
        Me.Label2.TabIndex = 8
        Me.Label2.Text = "Row Element Name"
        '
        'txtRowName
        '
        Me.txtRowName.Location = New System.Drawing.Point(141, 140)
        Me.txtRowName.Name = "txtRowName"
        Me.txtRowName.Size = New System.Drawing.Size(226, 21)
        Me.txtRowName.TabIndex = 9
        '
        'lblDocElementName
        '
        Me.lblDocElementName.AutoSize = True
        Me.lblDocElementName.Location = New System.Drawing.Point(9, 113)
        Me.lblDocElementName.Name = "lblDocElementName"
        Me.lblDocElementName.Size = New System.Drawing.Size(126, 13)
        Me.lblDocElementName.TabIndex = 6
        Me.lblDocElementName.Text = "Document Element Name"
        '
        'txtDocName
        '
        Me.txtDocName.Location = New System.Drawing.Point(141, 109)
        Me.txtDocName.Name = "txtDocName"
        Me.txtDocName.Size = New System.Drawing.Size(226, 21)
        Me.txtDocName.TabIndex = 7
        '
        'optElements
        '
        Me.optElements.Location = New System.Drawing.Point(9, 48)
        Me.optElements.Name = "optElements"
        Me.optElements.Size = New System.Drawing.Size(141, 23)
        Me.optElements.TabIndex = 1
        Me.optElements.Text = "Use Element Formatting"
        Me.optElements.ToolTipText = "Use XML Element Formatting"
        '
        'optAttributes
        '
        Me.optAttributes.Checked = True
        Me.optAttributes.Location = New System.Drawing.Point(9, 19)
        Me.optAttributes.Name = "optAttributes"
        Me.optAttributes.Size = New System.Drawing.Size(141, 23)
        Me.optAttributes.TabIndex = 0
        Me.optAttributes.TabStop = True
        Me.optAttributes.Text = "Use Attributes Formatting"
        Me.optAttributes.ToolTipText = "Use XML Attributes Formatting"
        '
        'grpExcelFormattingOptions
        '
        Me.grpExcelFormattingOptions.BindableValue = Nothing
        Me.grpExcelFormattingOptions.Controls.Add(Me.lblInfoSheetName)
        Me.grpExcelFormattingOptions.Controls.Add(Me.lblSheetName)
        Me.grpExcelFormattingOptions.Controls.Add(Me.txtSheetName)
        Me.grpExcelFormattingOptions.Location = New System.Drawing.Point(7, 68)
        Me.grpExcelFormattingOptions.Name = "grpExcelFormattingOptions"
        Me.grpExcelFormattingOptions.Size = New System.Drawing.Size(372, 45)
        Me.grpExcelFormattingOptions.TabIndex = 6
        Me.grpExcelFormattingOptions.Text = "Excel Formatting Options"
        '
        'lblSheetName
        '
        Me.lblSheetName.AutoSize = True
        Me.lblSheetName.Location = New System.Drawing.Point(6, 20)
        Me.lblSheetName.Name = "lblSheetName"
        Me.lblSheetName.Size = New System.Drawing.Size(65, 13)
        Me.lblSheetName.TabIndex = 8
        Me.lblSheetName.Text = "Sheet Name"
        '
        'txtSheetName
        '
        Me.txtSheetName.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtSheetName.Location = New System.Drawing.Point(77, 18)
        Me.txtSheetName.Name = "txtSheetName"
        Me.txtSheetName.Size = New System.Drawing.Size(267, 21)
        Me.txtSheetName.TabIndex = 9
        '
        'grpDelimitedOptions
        '
        Me.grpDelimitedOptions.Controls.Add(Me.pnlCSV)
        Me.grpDelimitedOptions.Controls.Add(Me.pnlOther)
        Me.grpDelimitedOptions.Location = New System.Drawing.Point(8, 68)
        Me.grpDelimitedOptions.Name = "grpDelimitedOptions"
        Me.grpDelimitedOptions.Size = New System.Drawing.Size(279, 132)
        Me.grpDelimitedOptions.TabIndex = 4
        Me.grpDelimitedOptions.Text = "Delimited Formatting Options"
        '
        'lblInfoSheetName
        '
        Me.lblInfoSheetName.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblInfoSheetName.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.lblInfoSheetName.Location = New System.Drawing.Point(347, 19)
        Me.lblInfoSheetName.MaximumSize = New System.Drawing.Size(18, 18)
        Me.lblInfoSheetName.MinimumSize = New System.Drawing.Size(18, 18)
        Me.lblInfoSheetName.Name = "lblInfoSheetName"
        Me.lblInfoSheetName.Size = New System.Drawing.Size(18, 18)
        Me.lblInfoSheetName.TabIndex = 16
        '
        'FENSALIXReportBuilderStep_ExportLayout
        '
        Me.Controls.Add(Me.grpExcelFormattingOptions)
        Me.Controls.Add(Me.grpXMLOptions)
        Me.Controls.Add(Me.grpDelimitedOptions)
        Me.Controls.Add(Me.grpExportType)
        Me.Name = "FENSALIXReportBuilderStep_ExportLayout"
        Me.Size = New System.Drawing.Size(677, 428)
        Me.StepDescription = "Please specify options for the export report format"
        Me.StepName = "Export Options"
        CType(Me.grpExportType, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpExportType.ResumeLayout(False)
        Me.pnlCSV.ResumeLayout(False)
        Me.pnlOther.ResumeLayout(False)
        Me.pnlOther.PerformLayout()
        CType(Me.grpXMLOptions, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpXMLOptions.ResumeLayout(False)
        Me.grpXMLOptions.PerformLayout()
        CType(Me.grpExcelFormattingOptions, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpExcelFormattingOptions.ResumeLayout(False)
        Me.grpExcelFormattingOptions.PerformLayout()
        CType(Me.grpDelimitedOptions, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpDelimitedOptions.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents grpExportType As Janus.Windows.EditControls.UIGroupBox
    Friend WithEvents optXML As Janus.Windows.EditControls.UIRadioButton
    Friend WithEvents optOtherDelimited As Janus.Windows.EditControls.UIRadioButton
    Friend WithEvents optCSV As Janus.Windows.EditControls.UIRadioButton
    Friend WithEvents pnlCSV As System.Windows.Forms.Panel
    Friend WithEvents chkIncludeHeaders As Janus.Windows.EditControls.UICheckBox
    Friend WithEvents pnlOther As System.Windows.Forms.Panel
    Friend WithEvents cboColumnDelimiter As Janus.Windows.EditControls.UIComboBox
    Friend WithEvents lblSaveAs As System.Windows.Forms.Label
    Friend WithEvents lblColumnDelimiter As System.Windows.Forms.Label
    Friend WithEvents grpXMLOptions As Janus.Windows.EditControls.UIGroupBox
    Friend WithEvents optElements As Janus.Windows.EditControls.UIRadioButton
    Friend WithEvents optAttributes As Janus.Windows.EditControls.UIRadioButton
    Friend WithEvents grpDelimitedOptions As Janus.Windows.EditControls.UIGroupBox
    Friend WithEvents chkUseQuotes As Janus.Windows.EditControls.UICheckBox
    Friend WithEvents txtSaveAs As FENSALIXEditBox
    Friend WithEvents optExcel As Janus.Windows.EditControls.UIRadioButton
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents txtRowName As FENSALIXEditBox
    Friend WithEvents lblDocElementName As System.Windows.Forms.Label
    Friend WithEvents txtDocName As FENSALIXEditBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents grpExcelFormattingOptions As FENSALIXGroupBox
    Friend WithEvents lblSheetName As Label
    Friend WithEvents txtSheetName As FENSALIXEditBox
    Friend WithEvents lblInfoSheetName As FENSALIXTooltip
End Class
