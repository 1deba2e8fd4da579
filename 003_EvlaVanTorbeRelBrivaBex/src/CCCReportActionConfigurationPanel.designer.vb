Imports EvlaVan.TorbeRel.VallaDor

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class CCCReportActionConfigurationPanel
    Inherits BrivaBex.FENSALIXReportActionConfigurationPanelInner

    'Control overrides dispose to clean up the component list.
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
        Dim cboFromEmailAddress_DesignTimeLayout As Janus.Windows.GridEX.GridEXLayout = New Janus.Windows.GridEX.GridEXLayout()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(CCCReportActionConfigurationPanel))
        Dim cboRenderFormat_DesignTimeLayout As Janus.Windows.GridEX.GridEXLayout = New Janus.Windows.GridEX.GridEXLayout()
        Me.CccTab1 = New BrivaBex.FENSALIXTab()
        Me.pagReportCriteria = New Janus.Windows.UI.Tab.UITabPage()
        Me.pnlCriteria = New BrivaBex.CCCCriteriaPanel()
        Me.pagLinks = New Janus.Windows.UI.Tab.UITabPage()
        Me.CccReportMessageLinkPanel1 = New BrivaBex.FENSALIXReportMessageLinkPanel()
        Me.pagEmail = New Janus.Windows.UI.Tab.UITabPage()
        Me.tabEmailDetails = New BrivaBex.FENSALIXTab()
        Me.pgEmailDetails = New Janus.Windows.UI.Tab.UITabPage()
        Me.txtToAddress = New BrivaBex.FENSALIXEditBox()
        Me.lblToAddress = New System.Windows.Forms.Label()
        Me.txtEmailSubject = New BrivaBex.FENSALIXEditBox()
        Me.lblSubject = New System.Windows.Forms.Label()
        Me.pgAdvanced = New Janus.Windows.UI.Tab.UITabPage()
        Me.btnFromAddress = New BrivaBex.FENSALIXButton()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.cboFromEmailAddress = New BrivaBex.FENSALIXMultiColumnCombo()
        Me.txtCCAddress = New BrivaBex.FENSALIXEditBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.txtBccAddress = New BrivaBex.FENSALIXEditBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.txtPlainText = New BrivaBex.PlainTextEditBox()
        Me.txtHTML = New BrivaBex.HTMLEditBox()
        Me.grpEmailFormat = New BrivaBex.FENSALIXGroupBox()
        Me.optEmailFormatHTML = New Janus.Windows.EditControls.UIRadioButton()
        Me.optEmailFormatPlainText = New Janus.Windows.EditControls.UIRadioButton()
        Me.pagFile = New Janus.Windows.UI.Tab.UITabPage()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.lblFile = New System.Windows.Forms.Label()
        Me.btnSelectFile = New BrivaBex.FENSALIXButton()
        Me.txtFilename = New BrivaBex.FENSALIXEditBox()
        Me.grpReportSendMode = New BrivaBex.FENSALIXGroupBox()
        Me.optOnlySendWhenThereIsData = New Janus.Windows.EditControls.UIRadioButton()
        Me.optAlwaysSend = New Janus.Windows.EditControls.UIRadioButton()
        Me.SaveFileDialog1 = New System.Windows.Forms.SaveFileDialog()
        Me.tabStandardAdvanced = New BrivaBex.FENSALIXTab()
        Me.pagStandardSettings = New Janus.Windows.UI.Tab.UITabPage()
        Me.grpReportFormat = New BrivaBex.FENSALIXGroupBox()
        Me.cboRenderFormat = New BrivaBex.FENSALIXMultiColumnCombo()
        Me.optReportFormatDocument = New BrivaBex.FENSALIXRadioButton()
        Me.optReportFormatExport = New BrivaBex.FENSALIXRadioButton()
        Me.optReportFormatPaper = New BrivaBex.FENSALIXRadioButton()
        Me.grpOutput = New BrivaBex.FENSALIXGroupBox()
        Me.optOutputReportToFile = New BrivaBex.FENSALIXRadioButton()
        Me.optOutputReportToEmail = New BrivaBex.FENSALIXRadioButton()
        Me.pagAdvancedSettings = New Janus.Windows.UI.Tab.UITabPage()
        Me.CccTooltip1 = New BrivaBex.FENSALIXTooltip()
        Me.lblPasswordForZippedFile1_LeaveBlank = New System.Windows.Forms.Label()
        Me.lblPasswordForZippedFile2 = New System.Windows.Forms.Label()
        Me.txtPasswordForZippedFile2 = New BrivaBex.FENSALIXEditBox()
        Me.txtPasswordForZippedFile1 = New BrivaBex.FENSALIXEditBox()
        Me.lblPasswordForZippedFile1 = New System.Windows.Forms.Label()
        Me.chkShouldZipGeneratedFile = New BrivaBex.FENSALIXCheckBox()
        CType(Me.CccTab1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.CccTab1.SuspendLayout()
        Me.pagReportCriteria.SuspendLayout()
        Me.pagLinks.SuspendLayout()
        Me.pagEmail.SuspendLayout()
        CType(Me.tabEmailDetails, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabEmailDetails.SuspendLayout()
        Me.pgEmailDetails.SuspendLayout()
        Me.pgAdvanced.SuspendLayout()
        CType(Me.cboFromEmailAddress, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grpEmailFormat, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpEmailFormat.SuspendLayout()
        Me.pagFile.SuspendLayout()
        CType(Me.grpReportSendMode, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpReportSendMode.SuspendLayout()
        CType(Me.tabStandardAdvanced, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabStandardAdvanced.SuspendLayout()
        Me.pagStandardSettings.SuspendLayout()
        CType(Me.grpReportFormat, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpReportFormat.SuspendLayout()
        CType(Me.cboRenderFormat, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grpOutput, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpOutput.SuspendLayout()
        Me.pagAdvancedSettings.SuspendLayout()
        Me.SuspendLayout()
        '
        'CccTab1
        '
        Me.CccTab1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.CccTab1.BackColor = System.Drawing.Color.Transparent
        Me.CccTab1.Location = New System.Drawing.Point(3, 111)
        Me.CccTab1.Name = "CccTab1"
        Me.CccTab1.Size = New System.Drawing.Size(667, 402)
        Me.CccTab1.TabIndex = 2
        Me.CccTab1.TabPages.AddRange(New Janus.Windows.UI.Tab.UITabPage() {Me.pagReportCriteria, Me.pagLinks, Me.pagEmail, Me.pagFile})
        Me.CccTab1.VisualStyle = Janus.Windows.UI.Tab.TabVisualStyle.OneNote2003
        '
        'pagReportCriteria
        '
        Me.pagReportCriteria.Controls.Add(Me.pnlCriteria)
        Me.pagReportCriteria.Location = New System.Drawing.Point(1, 21)
        Me.pagReportCriteria.Name = "pagReportCriteria"
        Me.pagReportCriteria.Padding = New System.Windows.Forms.Padding(3)
        Me.pagReportCriteria.Size = New System.Drawing.Size(665, 380)
        Me.pagReportCriteria.TabStop = True
        Me.pagReportCriteria.Text = "Report Criteria"
        '
        'pnlCriteria
        '
        Me.pnlCriteria.BackColor = System.Drawing.Color.Transparent
        Me.pnlCriteria.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlCriteria.Location = New System.Drawing.Point(3, 3)
        Me.pnlCriteria.Name = "pnlCriteria"
        Me.pnlCriteria.Size = New System.Drawing.Size(659, 374)
        Me.pnlCriteria.TabIndex = 0
        '
        'pagLinks
        '
        Me.pagLinks.Controls.Add(Me.CccReportMessageLinkPanel1)
        Me.pagLinks.Location = New System.Drawing.Point(1, 21)
        Me.pagLinks.Name = "pagLinks"
        Me.pagLinks.Padding = New System.Windows.Forms.Padding(3)
        Me.pagLinks.Size = New System.Drawing.Size(688, 380)
        Me.pagLinks.TabStop = True
        Me.pagLinks.Text = "Report Links"
        '
        'CccReportMessageLinkPanel1
        '
        Me.CccReportMessageLinkPanel1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CccReportMessageLinkPanel1.BackColor = System.Drawing.Color.Transparent
        Me.CccReportMessageLinkPanel1.Location = New System.Drawing.Point(9, 13)
        Me.CccReportMessageLinkPanel1.Name = "CccReportMessageLinkPanel1"
        Me.CccReportMessageLinkPanel1.Size = New System.Drawing.Size(649, 72)
        Me.CccReportMessageLinkPanel1.TabIndex = 0
        '
        'pagEmail
        '
        Me.pagEmail.Controls.Add(Me.tabEmailDetails)
        Me.pagEmail.Controls.Add(Me.Label3)
        Me.pagEmail.Controls.Add(Me.txtPlainText)
        Me.pagEmail.Controls.Add(Me.txtHTML)
        Me.pagEmail.Controls.Add(Me.grpEmailFormat)
        Me.pagEmail.Location = New System.Drawing.Point(1, 21)
        Me.pagEmail.Name = "pagEmail"
        Me.pagEmail.Padding = New System.Windows.Forms.Padding(3)
        Me.pagEmail.Size = New System.Drawing.Size(665, 380)
        Me.pagEmail.TabStop = True
        Me.pagEmail.Text = "Email"
        '
        'tabEmailDetails
        '
        Me.tabEmailDetails.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tabEmailDetails.BackColor = System.Drawing.Color.Transparent
        Me.tabEmailDetails.Location = New System.Drawing.Point(7, 48)
        Me.tabEmailDetails.Name = "tabEmailDetails"
        Me.tabEmailDetails.Size = New System.Drawing.Size(652, 83)
        Me.tabEmailDetails.TabIndex = 1
        Me.tabEmailDetails.TabPages.AddRange(New Janus.Windows.UI.Tab.UITabPage() {Me.pgEmailDetails, Me.pgAdvanced})
        Me.tabEmailDetails.VisualStyle = Janus.Windows.UI.Tab.TabVisualStyle.OneNote2003
        '
        'pgEmailDetails
        '
        Me.pgEmailDetails.Controls.Add(Me.txtToAddress)
        Me.pgEmailDetails.Controls.Add(Me.lblToAddress)
        Me.pgEmailDetails.Controls.Add(Me.txtEmailSubject)
        Me.pgEmailDetails.Controls.Add(Me.lblSubject)
        Me.pgEmailDetails.Location = New System.Drawing.Point(1, 21)
        Me.pgEmailDetails.Name = "pgEmailDetails"
        Me.pgEmailDetails.Padding = New System.Windows.Forms.Padding(3)
        Me.pgEmailDetails.Size = New System.Drawing.Size(650, 61)
        Me.pgEmailDetails.TabStop = True
        Me.pgEmailDetails.Text = "Details"
        '
        'txtToAddress
        '
        Me.txtToAddress.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtToAddress.Location = New System.Drawing.Point(85, 7)
        Me.txtToAddress.Name = "txtToAddress"
        Me.txtToAddress.Size = New System.Drawing.Size(559, 21)
        Me.txtToAddress.TabIndex = 1
        Me.txtToAddress.VisualStyle = Janus.Windows.GridEX.VisualStyle.Office2003
        '
        'lblToAddress
        '
        Me.lblToAddress.AutoSize = True
        Me.lblToAddress.BackColor = System.Drawing.Color.Transparent
        Me.lblToAddress.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblToAddress.Location = New System.Drawing.Point(6, 10)
        Me.lblToAddress.Name = "lblToAddress"
        Me.lblToAddress.Size = New System.Drawing.Size(73, 13)
        Me.lblToAddress.TabIndex = 0
        Me.lblToAddress.Text = "To Address:"
        Me.lblToAddress.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtEmailSubject
        '
        Me.txtEmailSubject.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtEmailSubject.Location = New System.Drawing.Point(85, 33)
        Me.txtEmailSubject.Name = "txtEmailSubject"
        Me.txtEmailSubject.Size = New System.Drawing.Size(559, 21)
        Me.txtEmailSubject.TabIndex = 3
        Me.txtEmailSubject.VisualStyle = Janus.Windows.GridEX.VisualStyle.Office2003
        '
        'lblSubject
        '
        Me.lblSubject.AutoSize = True
        Me.lblSubject.BackColor = System.Drawing.Color.Transparent
        Me.lblSubject.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSubject.Location = New System.Drawing.Point(6, 37)
        Me.lblSubject.Name = "lblSubject"
        Me.lblSubject.Size = New System.Drawing.Size(53, 13)
        Me.lblSubject.TabIndex = 2
        Me.lblSubject.Text = "Subject:"
        '
        'pgAdvanced
        '
        Me.pgAdvanced.Controls.Add(Me.btnFromAddress)
        Me.pgAdvanced.Controls.Add(Me.Label5)
        Me.pgAdvanced.Controls.Add(Me.cboFromEmailAddress)
        Me.pgAdvanced.Controls.Add(Me.txtCCAddress)
        Me.pgAdvanced.Controls.Add(Me.Label2)
        Me.pgAdvanced.Controls.Add(Me.txtBccAddress)
        Me.pgAdvanced.Controls.Add(Me.Label4)
        Me.pgAdvanced.Location = New System.Drawing.Point(1, 21)
        Me.pgAdvanced.Name = "pgAdvanced"
        Me.pgAdvanced.Padding = New System.Windows.Forms.Padding(3)
        Me.pgAdvanced.Size = New System.Drawing.Size(650, 61)
        Me.pgAdvanced.TabStop = True
        Me.pgAdvanced.Text = "Advanced"
        '
        'btnFromAddress
        '
        Me.btnFromAddress.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnFromAddress.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Bold)
        Me.btnFromAddress.Location = New System.Drawing.Point(618, 30)
        Me.btnFromAddress.MaximumSize = New System.Drawing.Size(26, 26)
        Me.btnFromAddress.MinimumSize = New System.Drawing.Size(26, 26)
        Me.btnFromAddress.Name = "btnFromAddress"
        Me.btnFromAddress.Size = New System.Drawing.Size(26, 26)
        Me.btnFromAddress.StandardButtonSize = BrivaBex.StandardButtonSize.DetailsButon
        Me.btnFromAddress.TabIndex = 23
        Me.btnFromAddress.Text = "..."
        Me.btnFromAddress.ToolTipText = "Add data fields to the Bcc Addess field"
        '
        'Label5
        '
        Me.Label5.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label5.AutoSize = True
        Me.Label5.BackColor = System.Drawing.Color.Transparent
        Me.Label5.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(442, 37)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(35, 13)
        Me.Label5.TabIndex = 21
        Me.Label5.Text = "From:"
        '
        'cboFromEmailAddress
        '
        Me.cboFromEmailAddress.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        cboFromEmailAddress_DesignTimeLayout.LayoutString = resources.GetString("cboFromEmailAddress_DesignTimeLayout.LayoutString")
        Me.cboFromEmailAddress.DesignTimeLayout = cboFromEmailAddress_DesignTimeLayout
        Me.cboFromEmailAddress.DisplayMember = "EmailAddress"
        Me.cboFromEmailAddress.Location = New System.Drawing.Point(480, 33)
        Me.cboFromEmailAddress.Name = "cboFromEmailAddress"
        Me.cboFromEmailAddress.SelectedIndex = -1
        Me.cboFromEmailAddress.SelectedItem = Nothing
        Me.cboFromEmailAddress.Size = New System.Drawing.Size(136, 21)
        Me.cboFromEmailAddress.TabIndex = 22
        Me.cboFromEmailAddress.ValueMember = "EmailAddress"
        '
        'txtCCAddress
        '
        Me.txtCCAddress.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtCCAddress.Location = New System.Drawing.Point(85, 7)
        Me.txtCCAddress.Name = "txtCCAddress"
        Me.txtCCAddress.Size = New System.Drawing.Size(559, 21)
        Me.txtCCAddress.TabIndex = 1
        Me.txtCCAddress.VisualStyle = Janus.Windows.GridEX.VisualStyle.Office2003
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(6, 10)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(67, 13)
        Me.Label2.TabIndex = 0
        Me.Label2.Text = "CC Address:"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtBccAddress
        '
        Me.txtBccAddress.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtBccAddress.Location = New System.Drawing.Point(85, 33)
        Me.txtBccAddress.Name = "txtBccAddress"
        Me.txtBccAddress.Size = New System.Drawing.Size(349, 21)
        Me.txtBccAddress.TabIndex = 3
        Me.txtBccAddress.VisualStyle = Janus.Windows.GridEX.VisualStyle.Office2003
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.BackColor = System.Drawing.Color.Transparent
        Me.Label4.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(6, 37)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(69, 13)
        Me.Label4.TabIndex = 2
        Me.Label4.Text = "Bcc Address:"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Location = New System.Drawing.Point(5, 134)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(58, 13)
        Me.Label3.TabIndex = 2
        Me.Label3.Text = "Email Body"
        '
        'txtPlainText
        '
        Me.txtPlainText.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.txtPlainText.Location = New System.Drawing.Point(6, 150)
        Me.txtPlainText.Name = "txtPlainText"
        Me.txtPlainText.SelectedText = ""
        Me.txtPlainText.Size = New System.Drawing.Size(653, 222)
        Me.txtPlainText.TabIndex = 3
        '
        'txtHTML
        '
        Me.txtHTML.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.txtHTML.BackColor = System.Drawing.Color.Transparent
        Me.txtHTML.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtHTML.HtmlText = resources.GetString("txtHTML.HtmlText")
        Me.txtHTML.Location = New System.Drawing.Point(6, 150)
        Me.txtHTML.Name = "txtHTML"
        Me.txtHTML.Size = New System.Drawing.Size(653, 222)
        Me.txtHTML.TabIndex = 4
        '
        'grpEmailFormat
        '
        Me.grpEmailFormat.BackColor = System.Drawing.Color.Transparent
        Me.grpEmailFormat.BindableValue = New Integer?(2)
        Me.grpEmailFormat.Controls.Add(Me.optEmailFormatHTML)
        Me.grpEmailFormat.Controls.Add(Me.optEmailFormatPlainText)
        Me.grpEmailFormat.Location = New System.Drawing.Point(6, 6)
        Me.grpEmailFormat.Name = "grpEmailFormat"
        Me.grpEmailFormat.Size = New System.Drawing.Size(203, 36)
        Me.grpEmailFormat.TabIndex = 0
        Me.grpEmailFormat.Text = "Email Format"
        '
        'optEmailFormatHTML
        '
        Me.optEmailFormatHTML.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optEmailFormatHTML.Location = New System.Drawing.Point(108, 14)
        Me.optEmailFormatHTML.Name = "optEmailFormatHTML"
        Me.optEmailFormatHTML.Size = New System.Drawing.Size(82, 18)
        Me.optEmailFormatHTML.TabIndex = 1
        Me.optEmailFormatHTML.Tag = "4"
        Me.optEmailFormatHTML.Text = "HTML (.htm)"
        Me.optEmailFormatHTML.ToolTipText = "Compose in HTML Format"
        '
        'optEmailFormatPlainText
        '
        Me.optEmailFormatPlainText.Checked = True
        Me.optEmailFormatPlainText.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optEmailFormatPlainText.Location = New System.Drawing.Point(6, 14)
        Me.optEmailFormatPlainText.Name = "optEmailFormatPlainText"
        Me.optEmailFormatPlainText.Size = New System.Drawing.Size(97, 18)
        Me.optEmailFormatPlainText.TabIndex = 0
        Me.optEmailFormatPlainText.TabStop = True
        Me.optEmailFormatPlainText.Tag = "2"
        Me.optEmailFormatPlainText.Text = "Plain Text (.txt)"
        Me.optEmailFormatPlainText.ToolTipText = "Compose in Plain Text format"
        '
        'pagFile
        '
        Me.pagFile.Controls.Add(Me.Label1)
        Me.pagFile.Controls.Add(Me.lblFile)
        Me.pagFile.Controls.Add(Me.btnSelectFile)
        Me.pagFile.Controls.Add(Me.txtFilename)
        Me.pagFile.Location = New System.Drawing.Point(1, 21)
        Me.pagFile.Name = "pagFile"
        Me.pagFile.Padding = New System.Windows.Forms.Padding(3)
        Me.pagFile.Size = New System.Drawing.Size(688, 380)
        Me.pagFile.TabStop = True
        Me.pagFile.Text = "File"
        '
        'Label1
        '
        Me.Label1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Location = New System.Drawing.Point(3, 65)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(646, 105)
        Me.Label1.TabIndex = 3
        Me.Label1.Text = "NOTE: This file path is the path as seen from the worker service running on the s" &
    "erver. i.e. Avoid using local drives or mapped network drives and be careful abo" &
    "ut file access permissions."
        '
        'lblFile
        '
        Me.lblFile.AutoSize = True
        Me.lblFile.BackColor = System.Drawing.Color.Transparent
        Me.lblFile.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFile.Location = New System.Drawing.Point(3, 14)
        Me.lblFile.Name = "lblFile"
        Me.lblFile.Size = New System.Drawing.Size(103, 13)
        Me.lblFile.TabIndex = 0
        Me.lblFile.Text = "Output File Path:"
        '
        'btnSelectFile
        '
        Me.btnSelectFile.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnSelectFile.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Bold)
        Me.btnSelectFile.Location = New System.Drawing.Point(655, 25)
        Me.btnSelectFile.MaximumSize = New System.Drawing.Size(26, 26)
        Me.btnSelectFile.MinimumSize = New System.Drawing.Size(26, 26)
        Me.btnSelectFile.Name = "btnSelectFile"
        Me.btnSelectFile.Size = New System.Drawing.Size(26, 26)
        Me.btnSelectFile.StandardButtonSize = BrivaBex.StandardButtonSize.DetailsButon
        Me.btnSelectFile.TabIndex = 2
        Me.btnSelectFile.Text = "..."
        '
        'txtFilename
        '
        Me.txtFilename.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtFilename.Location = New System.Drawing.Point(6, 30)
        Me.txtFilename.Name = "txtFilename"
        Me.txtFilename.Size = New System.Drawing.Size(643, 21)
        Me.txtFilename.TabIndex = 1
        '
        'grpReportSendMode
        '
        Me.grpReportSendMode.BackColor = System.Drawing.Color.Transparent
        Me.grpReportSendMode.BindableValue = New Integer?(2)
        Me.grpReportSendMode.Controls.Add(Me.optOnlySendWhenThereIsData)
        Me.grpReportSendMode.Controls.Add(Me.optAlwaysSend)
        Me.grpReportSendMode.Location = New System.Drawing.Point(478, 16)
        Me.grpReportSendMode.Name = "grpReportSendMode"
        Me.grpReportSendMode.Size = New System.Drawing.Size(183, 47)
        Me.grpReportSendMode.TabIndex = 5
        Me.grpReportSendMode.Text = "Generate:"
        '
        'optOnlySendWhenThereIsData
        '
        Me.optOnlySendWhenThereIsData.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optOnlySendWhenThereIsData.Location = New System.Drawing.Point(65, 14)
        Me.optOnlySendWhenThereIsData.Name = "optOnlySendWhenThereIsData"
        Me.optOnlySendWhenThereIsData.Size = New System.Drawing.Size(116, 18)
        Me.optOnlySendWhenThereIsData.TabIndex = 1
        Me.optOnlySendWhenThereIsData.Tag = "4"
        Me.optOnlySendWhenThereIsData.Text = "Only if there is data"
        Me.optOnlySendWhenThereIsData.ToolTipText = "Only send the report when the report contains data"
        '
        'optAlwaysSend
        '
        Me.optAlwaysSend.Checked = True
        Me.optAlwaysSend.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optAlwaysSend.Location = New System.Drawing.Point(6, 14)
        Me.optAlwaysSend.Name = "optAlwaysSend"
        Me.optAlwaysSend.Size = New System.Drawing.Size(62, 18)
        Me.optAlwaysSend.TabIndex = 0
        Me.optAlwaysSend.TabStop = True
        Me.optAlwaysSend.Tag = "2"
        Me.optAlwaysSend.Text = "Always"
        Me.optAlwaysSend.ToolTipText = "Always send the report even when the report contains no data"
        '
        'SaveFileDialog1
        '
        Me.SaveFileDialog1.DefaultExt = "pdf"
        Me.SaveFileDialog1.Filter = "PDF Files|*.pdf"
        '
        'tabStandardAdvanced
        '
        Me.tabStandardAdvanced.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tabStandardAdvanced.BackColor = System.Drawing.Color.Transparent
        Me.tabStandardAdvanced.Location = New System.Drawing.Point(3, 6)
        Me.tabStandardAdvanced.Name = "tabStandardAdvanced"
        Me.tabStandardAdvanced.SettingsKey = "tabStandardAdvanced"
        Me.tabStandardAdvanced.Size = New System.Drawing.Size(667, 100)
        Me.tabStandardAdvanced.TabIndex = 4
        Me.tabStandardAdvanced.TabPages.AddRange(New Janus.Windows.UI.Tab.UITabPage() {Me.pagStandardSettings, Me.pagAdvancedSettings})
        Me.tabStandardAdvanced.VisualStyle = Janus.Windows.UI.Tab.TabVisualStyle.OneNote2003
        '
        'pagStandardSettings
        '
        Me.pagStandardSettings.Controls.Add(Me.grpReportSendMode)
        Me.pagStandardSettings.Controls.Add(Me.grpReportFormat)
        Me.pagStandardSettings.Controls.Add(Me.grpOutput)
        Me.pagStandardSettings.Location = New System.Drawing.Point(1, 21)
        Me.pagStandardSettings.Name = "pagStandardSettings"
        Me.pagStandardSettings.Padding = New System.Windows.Forms.Padding(3)
        Me.pagStandardSettings.Size = New System.Drawing.Size(665, 78)
        Me.pagStandardSettings.TabStop = True
        Me.pagStandardSettings.Text = "Standard Settings"
        '
        'grpReportFormat
        '
        Me.grpReportFormat.BackColor = System.Drawing.Color.Transparent
        Me.grpReportFormat.BindableValue = Nothing
        Me.grpReportFormat.Controls.Add(Me.cboRenderFormat)
        Me.grpReportFormat.Controls.Add(Me.optReportFormatDocument)
        Me.grpReportFormat.Controls.Add(Me.optReportFormatExport)
        Me.grpReportFormat.Controls.Add(Me.optReportFormatPaper)
        Me.grpReportFormat.Location = New System.Drawing.Point(126, 16)
        Me.grpReportFormat.Name = "grpReportFormat"
        Me.grpReportFormat.Size = New System.Drawing.Size(346, 47)
        Me.grpReportFormat.TabIndex = 3
        Me.grpReportFormat.Text = "Report Format:"
        '
        'cboRenderFormat
        '
        Me.cboRenderFormat.ComboStyle = Janus.Windows.GridEX.ComboStyle.DropDownList
        cboRenderFormat_DesignTimeLayout.LayoutString = resources.GetString("cboRenderFormat_DesignTimeLayout.LayoutString")
        Me.cboRenderFormat.DesignTimeLayout = cboRenderFormat_DesignTimeLayout
        Me.cboRenderFormat.Location = New System.Drawing.Point(98, 15)
        Me.cboRenderFormat.Name = "cboRenderFormat"
        Me.cboRenderFormat.SelectedIndex = -1
        Me.cboRenderFormat.SelectedItem = Nothing
        Me.cboRenderFormat.Size = New System.Drawing.Size(100, 21)
        Me.cboRenderFormat.TabIndex = 6
        '
        'optReportFormatDocument
        '
        Me.optReportFormatDocument.Location = New System.Drawing.Point(208, 15)
        Me.optReportFormatDocument.Name = "optReportFormatDocument"
        Me.optReportFormatDocument.Size = New System.Drawing.Size(75, 20)
        Me.optReportFormatDocument.TabIndex = 1
        Me.optReportFormatDocument.Text = "Document"
        Me.optReportFormatDocument.ToolTipText = "Format as a document report"
        '
        'optReportFormatExport
        '
        Me.optReportFormatExport.Location = New System.Drawing.Point(285, 15)
        Me.optReportFormatExport.Name = "optReportFormatExport"
        Me.optReportFormatExport.Size = New System.Drawing.Size(58, 20)
        Me.optReportFormatExport.TabIndex = 2
        Me.optReportFormatExport.Text = "Export"
        Me.optReportFormatExport.ToolTipText = "Format as an export report"
        '
        'optReportFormatPaper
        '
        Me.optReportFormatPaper.Checked = True
        Me.optReportFormatPaper.Location = New System.Drawing.Point(9, 16)
        Me.optReportFormatPaper.Name = "optReportFormatPaper"
        Me.optReportFormatPaper.Size = New System.Drawing.Size(87, 20)
        Me.optReportFormatPaper.TabIndex = 0
        Me.optReportFormatPaper.TabStop = True
        Me.optReportFormatPaper.Text = "Paper / Chart"
        Me.optReportFormatPaper.ToolTipText = "Format as a paper report either as PDF, Excel or Word"
        '
        'grpOutput
        '
        Me.grpOutput.BackColor = System.Drawing.Color.Transparent
        Me.grpOutput.BindableValue = Nothing
        Me.grpOutput.Controls.Add(Me.optOutputReportToFile)
        Me.grpOutput.Controls.Add(Me.optOutputReportToEmail)
        Me.grpOutput.Location = New System.Drawing.Point(6, 16)
        Me.grpOutput.Name = "grpOutput"
        Me.grpOutput.Size = New System.Drawing.Size(114, 47)
        Me.grpOutput.TabIndex = 2
        Me.grpOutput.Text = "Output Report To:"
        '
        'optOutputReportToFile
        '
        Me.optOutputReportToFile.Location = New System.Drawing.Point(62, 16)
        Me.optOutputReportToFile.Name = "optOutputReportToFile"
        Me.optOutputReportToFile.Size = New System.Drawing.Size(35, 20)
        Me.optOutputReportToFile.TabIndex = 1
        Me.optOutputReportToFile.Text = "File"
        Me.optOutputReportToFile.ToolTipText = "Output report to a File"
        '
        'optOutputReportToEmail
        '
        Me.optOutputReportToEmail.Checked = True
        Me.optOutputReportToEmail.Location = New System.Drawing.Point(11, 16)
        Me.optOutputReportToEmail.Name = "optOutputReportToEmail"
        Me.optOutputReportToEmail.Size = New System.Drawing.Size(53, 20)
        Me.optOutputReportToEmail.TabIndex = 0
        Me.optOutputReportToEmail.TabStop = True
        Me.optOutputReportToEmail.Text = "Email"
        Me.optOutputReportToEmail.ToolTipText = "Output report to an Email"
        '
        'pagAdvancedSettings
        '
        Me.pagAdvancedSettings.Controls.Add(Me.CccTooltip1)
        Me.pagAdvancedSettings.Controls.Add(Me.lblPasswordForZippedFile1_LeaveBlank)
        Me.pagAdvancedSettings.Controls.Add(Me.lblPasswordForZippedFile2)
        Me.pagAdvancedSettings.Controls.Add(Me.txtPasswordForZippedFile2)
        Me.pagAdvancedSettings.Controls.Add(Me.txtPasswordForZippedFile1)
        Me.pagAdvancedSettings.Controls.Add(Me.lblPasswordForZippedFile1)
        Me.pagAdvancedSettings.Controls.Add(Me.chkShouldZipGeneratedFile)
        Me.pagAdvancedSettings.Location = New System.Drawing.Point(1, 21)
        Me.pagAdvancedSettings.Name = "pagAdvancedSettings"
        Me.pagAdvancedSettings.Padding = New System.Windows.Forms.Padding(3)
        Me.pagAdvancedSettings.Size = New System.Drawing.Size(688, 78)
        Me.pagAdvancedSettings.TabStop = True
        Me.pagAdvancedSettings.Text = "Advanced Settings"
        '
        'CccTooltip1
        '
        Me.CccTooltip1.BackColor = System.Drawing.Color.Transparent
        Me.CccTooltip1.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.CccTooltip1.HelpTopicURL = "63388513-2d9c-4b9c-9cfc-76cbb7624e81.htm"
        Me.CccTooltip1.Location = New System.Drawing.Point(224, 11)
        Me.CccTooltip1.MaximumSize = New System.Drawing.Size(18, 18)
        Me.CccTooltip1.MinimumSize = New System.Drawing.Size(18, 18)
        Me.CccTooltip1.Name = "CccTooltip1"
        Me.CccTooltip1.Size = New System.Drawing.Size(18, 18)
        Me.CccTooltip1.TabIndex = 6
        Me.CccTooltip1.Tooltip = resources.GetString("CccTooltip1.Tooltip")
        '
        'lblPasswordForZippedFile1_LeaveBlank
        '
        Me.lblPasswordForZippedFile1_LeaveBlank.AutoSize = True
        Me.lblPasswordForZippedFile1_LeaveBlank.BackColor = System.Drawing.Color.Transparent
        Me.lblPasswordForZippedFile1_LeaveBlank.Location = New System.Drawing.Point(419, 35)
        Me.lblPasswordForZippedFile1_LeaveBlank.Name = "lblPasswordForZippedFile1_LeaveBlank"
        Me.lblPasswordForZippedFile1_LeaveBlank.Size = New System.Drawing.Size(116, 13)
        Me.lblPasswordForZippedFile1_LeaveBlank.TabIndex = 5
        Me.lblPasswordForZippedFile1_LeaveBlank.Text = "(Leave blank for none)"
        '
        'lblPasswordForZippedFile2
        '
        Me.lblPasswordForZippedFile2.AutoSize = True
        Me.lblPasswordForZippedFile2.BackColor = System.Drawing.Color.Transparent
        Me.lblPasswordForZippedFile2.Location = New System.Drawing.Point(21, 57)
        Me.lblPasswordForZippedFile2.Name = "lblPasswordForZippedFile2"
        Me.lblPasswordForZippedFile2.Size = New System.Drawing.Size(97, 13)
        Me.lblPasswordForZippedFile2.TabIndex = 4
        Me.lblPasswordForZippedFile2.Text = "Confirm Password:"
        '
        'txtPasswordForZippedFile2
        '
        Me.txtPasswordForZippedFile2.Location = New System.Drawing.Point(157, 55)
        Me.txtPasswordForZippedFile2.Name = "txtPasswordForZippedFile2"
        Me.txtPasswordForZippedFile2.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.txtPasswordForZippedFile2.Size = New System.Drawing.Size(256, 21)
        Me.txtPasswordForZippedFile2.TabIndex = 3
        '
        'txtPasswordForZippedFile1
        '
        Me.txtPasswordForZippedFile1.Location = New System.Drawing.Point(157, 32)
        Me.txtPasswordForZippedFile1.Name = "txtPasswordForZippedFile1"
        Me.txtPasswordForZippedFile1.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.txtPasswordForZippedFile1.Size = New System.Drawing.Size(256, 21)
        Me.txtPasswordForZippedFile1.TabIndex = 2
        '
        'lblPasswordForZippedFile1
        '
        Me.lblPasswordForZippedFile1.AutoSize = True
        Me.lblPasswordForZippedFile1.BackColor = System.Drawing.Color.Transparent
        Me.lblPasswordForZippedFile1.Location = New System.Drawing.Point(21, 35)
        Me.lblPasswordForZippedFile1.Name = "lblPasswordForZippedFile1"
        Me.lblPasswordForZippedFile1.Size = New System.Drawing.Size(130, 13)
        Me.lblPasswordForZippedFile1.TabIndex = 1
        Me.lblPasswordForZippedFile1.Text = "Password For Zipped File:"
        '
        'chkShouldZipGeneratedFile
        '
        Me.chkShouldZipGeneratedFile.BackColor = System.Drawing.Color.Transparent
        Me.chkShouldZipGeneratedFile.Location = New System.Drawing.Point(7, 7)
        Me.chkShouldZipGeneratedFile.Name = "chkShouldZipGeneratedFile"
        Me.chkShouldZipGeneratedFile.Size = New System.Drawing.Size(211, 23)
        Me.chkShouldZipGeneratedFile.TabIndex = 0
        Me.chkShouldZipGeneratedFile.Text = "Should Zip (Compress) Generated File"
        '
        'CCCReportActionConfigurationPanel
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.Controls.Add(Me.tabStandardAdvanced)
        Me.Controls.Add(Me.CccTab1)
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Name = "CCCReportActionConfigurationPanel"
        Me.Size = New System.Drawing.Size(673, 516)
        CType(Me.CccTab1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.CccTab1.ResumeLayout(False)
        Me.pagReportCriteria.ResumeLayout(False)
        Me.pagLinks.ResumeLayout(False)
        Me.pagEmail.ResumeLayout(False)
        Me.pagEmail.PerformLayout()
        CType(Me.tabEmailDetails, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabEmailDetails.ResumeLayout(False)
        Me.pgEmailDetails.ResumeLayout(False)
        Me.pgEmailDetails.PerformLayout()
        Me.pgAdvanced.ResumeLayout(False)
        Me.pgAdvanced.PerformLayout()
        CType(Me.cboFromEmailAddress, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grpEmailFormat, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpEmailFormat.ResumeLayout(False)
        Me.pagFile.ResumeLayout(False)
        Me.pagFile.PerformLayout()
        CType(Me.grpReportSendMode, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpReportSendMode.ResumeLayout(False)
        CType(Me.tabStandardAdvanced, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabStandardAdvanced.ResumeLayout(False)
        Me.pagStandardSettings.ResumeLayout(False)
        CType(Me.grpReportFormat, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpReportFormat.ResumeLayout(False)
        Me.grpReportFormat.PerformLayout()
        CType(Me.cboRenderFormat, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grpOutput, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpOutput.ResumeLayout(False)
        Me.pagAdvancedSettings.ResumeLayout(False)
        Me.pagAdvancedSettings.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents CccTab1 As BrivaBex.FENSALIXTab
    Friend WithEvents pagReportCriteria As Janus.Windows.UI.Tab.UITabPage
    Friend WithEvents pagEmail As Janus.Windows.UI.Tab.UITabPage
    Friend WithEvents pagFile As Janus.Windows.UI.Tab.UITabPage
    Friend WithEvents grpEmailFormat As BrivaBex.FENSALIXGroupBox
    Friend WithEvents optEmailFormatHTML As Janus.Windows.EditControls.UIRadioButton
    Friend WithEvents optEmailFormatPlainText As Janus.Windows.EditControls.UIRadioButton
    Friend WithEvents txtHTML As BrivaBex.HTMLEditBox
    Friend WithEvents txtPlainText As BrivaBex.PlainTextEditBox
    Friend WithEvents btnSelectFile As BrivaBex.FENSALIXButton
    Friend WithEvents txtFilename As BrivaBex.FENSALIXEditBox
    Friend WithEvents SaveFileDialog1 As System.Windows.Forms.SaveFileDialog
    Friend WithEvents pnlCriteria As BrivaBex.CCCCriteriaPanel
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents lblFile As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents pagLinks As Janus.Windows.UI.Tab.UITabPage
    Friend WithEvents CccReportMessageLinkPanel1 As BrivaBex.FENSALIXReportMessageLinkPanel
    Friend WithEvents tabEmailDetails As BrivaBex.FENSALIXTab
    Friend WithEvents pgEmailDetails As Janus.Windows.UI.Tab.UITabPage
    Friend WithEvents pgAdvanced As Janus.Windows.UI.Tab.UITabPage
    Friend WithEvents txtToAddress As BrivaBex.FENSALIXEditBox
    Friend WithEvents lblToAddress As System.Windows.Forms.Label
    Friend WithEvents txtEmailSubject As BrivaBex.FENSALIXEditBox
    Friend WithEvents lblSubject As System.Windows.Forms.Label
    Friend WithEvents txtCCAddress As BrivaBex.FENSALIXEditBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents txtBccAddress As BrivaBex.FENSALIXEditBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents grpReportSendMode As BrivaBex.FENSALIXGroupBox
    Friend WithEvents optOnlySendWhenThereIsData As Janus.Windows.EditControls.UIRadioButton
    Friend WithEvents optAlwaysSend As Janus.Windows.EditControls.UIRadioButton
    Friend WithEvents tabStandardAdvanced As BrivaBex.FENSALIXTab
    Friend WithEvents pagStandardSettings As Janus.Windows.UI.Tab.UITabPage
    Friend WithEvents grpReportFormat As BrivaBex.FENSALIXGroupBox
    Friend WithEvents cboRenderFormat As BrivaBex.FENSALIXMultiColumnCombo
    Friend WithEvents optReportFormatDocument As BrivaBex.FENSALIXRadioButton
    Friend WithEvents optReportFormatExport As BrivaBex.FENSALIXRadioButton
    Friend WithEvents optReportFormatPaper As BrivaBex.FENSALIXRadioButton
    Friend WithEvents grpOutput As BrivaBex.FENSALIXGroupBox
    Friend WithEvents optOutputReportToFile As BrivaBex.FENSALIXRadioButton
    Friend WithEvents optOutputReportToEmail As BrivaBex.FENSALIXRadioButton
    Friend WithEvents pagAdvancedSettings As Janus.Windows.UI.Tab.UITabPage
    Friend WithEvents txtPasswordForZippedFile2 As BrivaBex.FENSALIXEditBox
    Friend WithEvents txtPasswordForZippedFile1 As BrivaBex.FENSALIXEditBox
    Friend WithEvents lblPasswordForZippedFile1 As System.Windows.Forms.Label
    Friend WithEvents chkShouldZipGeneratedFile As BrivaBex.FENSALIXCheckBox
    Friend WithEvents lblPasswordForZippedFile2 As System.Windows.Forms.Label
    Friend WithEvents lblPasswordForZippedFile1_LeaveBlank As System.Windows.Forms.Label
    Friend WithEvents CccTooltip1 As BrivaBex.FENSALIXTooltip
    Friend WithEvents btnFromAddress As BrivaBex.FENSALIXButton
    Public WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents cboFromEmailAddress As BrivaBex.FENSALIXMultiColumnCombo

End Class
