<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class CCCMessageBuilderStep_EmailLayout
    Inherits CCCBaseWizardStep

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(CCCMessageBuilderStep_EmailLayout))
        Dim cboFromEmailAddress_DesignTimeLayout As Janus.Windows.GridEX.GridEXLayout = New Janus.Windows.GridEX.GridEXLayout()
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog()
        Me.SaveFileDialog1 = New System.Windows.Forms.SaveFileDialog()
        Me.pnlTextContainer = New System.Windows.Forms.Panel()
        Me.HtmlTextBox1 = New EvlaVan.TorbeRel.BrivaBex.HTMLEditBox()
        Me.txtPlainText = New EvlaVan.TorbeRel.BrivaBex.PlainTextEditBox()
        Me.CccTab1 = New EvlaVan.TorbeRel.BrivaBex.FENSALIXTab()
        Me.pagMessageDetails = New Janus.Windows.UI.Tab.UITabPage()
        Me.tblPanelButtons = New System.Windows.Forms.TableLayoutPanel()
        Me.lblCommand = New System.Windows.Forms.Label()
        Me.lblField = New System.Windows.Forms.Label()
        Me.btnAddDataField = New Janus.Windows.EditControls.UIButton()
        Me.cboDataField = New EvlaVan.TorbeRel.BrivaBex.FENSALIXMultiColumnComboSearchable()
        Me.cboCommand = New EvlaVan.TorbeRel.BrivaBex.FENSALIXMultiColumnComboSearchable()
        Me.btnAddSection = New Janus.Windows.EditControls.UIButton()
        Me.btnAddCommand = New Janus.Windows.EditControls.UIButton()
        Me.btnSubReports = New EvlaVan.TorbeRel.BrivaBex.FENSALIXButton()
        Me.CccRequiredFieldIcon2 = New EvlaVan.TorbeRel.BrivaBex.FENSALIXRequiredFieldIcon()
        Me.CccRequiredFieldIcon1 = New EvlaVan.TorbeRel.BrivaBex.FENSALIXRequiredFieldIcon()
        Me.chkSendMeAnEmailOnError = New Janus.Windows.EditControls.UICheckBox()
        Me.chkIncludeSignature = New Janus.Windows.EditControls.UICheckBox()
        Me.btnSubject = New EvlaVan.TorbeRel.BrivaBex.FENSALIXButton()
        Me.btnToAddress = New EvlaVan.TorbeRel.BrivaBex.FENSALIXButton()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txtEmailSubject = New EvlaVan.TorbeRel.BrivaBex.FENSALIXEditBox()
        Me.lblToAddress = New System.Windows.Forms.Label()
        Me.txtToAddress = New EvlaVan.TorbeRel.BrivaBex.FENSALIXEditBox()
        Me.pagAdvanced = New Janus.Windows.UI.Tab.UITabPage()
        Me.CccFileAttachmentPicker1 = New EvlaVan.TorbeRel.BrivaBex.FENSALIXFileAttachmentPicker()
        Me.CccRequiredFieldIcon3 = New EvlaVan.TorbeRel.BrivaBex.FENSALIXRequiredFieldIcon()
        Me.btnFromAddress = New EvlaVan.TorbeRel.BrivaBex.FENSALIXButton()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.cboFromEmailAddress = New EvlaVan.TorbeRel.BrivaBex.FENSALIXMultiColumnCombo()
        Me.btnBCCAddress = New EvlaVan.TorbeRel.BrivaBex.FENSALIXButton()
        Me.txtBCC = New EvlaVan.TorbeRel.BrivaBex.FENSALIXEditBox()
        Me.btnCCAddress = New EvlaVan.TorbeRel.BrivaBex.FENSALIXButton()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.txtCC = New EvlaVan.TorbeRel.BrivaBex.FENSALIXEditBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.btnImportEmail = New Janus.Windows.EditControls.UIButton()
        Me.btnExportEmail = New Janus.Windows.EditControls.UIButton()
        Me.chkCcUser = New Janus.Windows.EditControls.UICheckBox()
        Me.grpEmailFormat = New EvlaVan.TorbeRel.BrivaBex.FENSALIXGroupBox()
        Me.UiRadioButton2 = New Janus.Windows.EditControls.UIRadioButton()
        Me.UiRadioButton3 = New Janus.Windows.EditControls.UIRadioButton()
        Me.pagEnvelopeDetails = New Janus.Windows.UI.Tab.UITabPage()
        Me.CccFileAttachmentPicker2 = New EvlaVan.TorbeRel.BrivaBex.FENSALIXFileAttachmentPicker()
        Me.chkSendMeAnEmailOnError_Envelope = New Janus.Windows.EditControls.UICheckBox()
        Me.chkIncludeSignature_Envelope = New Janus.Windows.EditControls.UICheckBox()
        Me.tblPanelButtons_Envelope = New System.Windows.Forms.TableLayoutPanel()
        Me.lblCommand_Envelope = New System.Windows.Forms.Label()
        Me.lblField_Envelope = New System.Windows.Forms.Label()
        Me.btnAddDataField_Envelope = New Janus.Windows.EditControls.UIButton()
        Me.cboDataField_Envelope = New EvlaVan.TorbeRel.BrivaBex.FENSALIXMultiColumnComboSearchable()
        Me.cboCommand_Envelope = New EvlaVan.TorbeRel.BrivaBex.FENSALIXMultiColumnComboSearchable()
        Me.btnAddSection_Envelope = New Janus.Windows.EditControls.UIButton()
        Me.btnAddCommand_Envelope = New Janus.Windows.EditControls.UIButton()
        Me.btnSubReports_Envelope = New EvlaVan.TorbeRel.BrivaBex.FENSALIXButton()
        Me.CccRequiredFieldIcon2_Envelope = New EvlaVan.TorbeRel.BrivaBex.FENSALIXRequiredFieldIcon()
        Me.btnSubject_Envelope = New EvlaVan.TorbeRel.BrivaBex.FENSALIXButton()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.txtEmailSubject_Envelope = New EvlaVan.TorbeRel.BrivaBex.FENSALIXEditBox()
        Me.grpEmailFormat_Envelope = New EvlaVan.TorbeRel.BrivaBex.FENSALIXGroupBox()
        Me.UiRadioButton2_Envelope = New Janus.Windows.EditControls.UIRadioButton()
        Me.UiRadioButton3_Envelope = New Janus.Windows.EditControls.UIRadioButton()
        Me.TopRebar1 = New Janus.Windows.UI.CommandBars.UIRebar()
        Me.UiCommandManager1 = New Janus.Windows.UI.CommandBars.UICommandManager(Me.components)
        Me.BottomRebar1 = New Janus.Windows.UI.CommandBars.UIRebar()
        Me.Add2 = New Janus.Windows.UI.CommandBars.UICommand("Add")
        Me.AddWithFormat = New Janus.Windows.UI.CommandBars.UICommand("AddWithFormat")
        Me.AddDataContextMenu = New Janus.Windows.UI.CommandBars.UIContextMenu()
        Me.Add1 = New Janus.Windows.UI.CommandBars.UICommand("Add")
        Me.AddWithFormat1 = New Janus.Windows.UI.CommandBars.UICommand("AddWithFormat")
        Me.LeftRebar1 = New Janus.Windows.UI.CommandBars.UIRebar()
        Me.RightRebar1 = New Janus.Windows.UI.CommandBars.UIRebar()
        Me.pnlTextContainer.SuspendLayout()
        CType(Me.CccTab1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.CccTab1.SuspendLayout()
        Me.pagMessageDetails.SuspendLayout()
        Me.tblPanelButtons.SuspendLayout()
        Me.pagAdvanced.SuspendLayout()
        CType(Me.cboFromEmailAddress, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grpEmailFormat, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpEmailFormat.SuspendLayout()
        Me.pagEnvelopeDetails.SuspendLayout()
        Me.tblPanelButtons_Envelope.SuspendLayout()
        CType(Me.grpEmailFormat_Envelope, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpEmailFormat_Envelope.SuspendLayout()
        CType(Me.TopRebar1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.UiCommandManager1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.BottomRebar1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.AddDataContextMenu, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LeftRebar1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RightRebar1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'OpenFileDialog1
        '
        Me.OpenFileDialog1.FileName = "OpenFileDialog1"
        Me.OpenFileDialog1.Multiselect = True
        '
        'pnlTextContainer
        '
        Me.pnlTextContainer.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.pnlTextContainer.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.pnlTextContainer.Controls.Add(Me.HtmlTextBox1)
        Me.pnlTextContainer.Controls.Add(Me.txtPlainText)
        Me.pnlTextContainer.Location = New System.Drawing.Point(3, 175)
        Me.pnlTextContainer.Name = "pnlTextContainer"
        Me.pnlTextContainer.Size = New System.Drawing.Size(692, 337)
        Me.pnlTextContainer.TabIndex = 14
        '
        'HtmlTextBox1
        '
        Me.HtmlTextBox1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.HtmlTextBox1.BackColor = System.Drawing.Color.Transparent
        Me.HtmlTextBox1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.HtmlTextBox1.HtmlText = resources.GetString("HtmlTextBox1.HtmlText")
        Me.HtmlTextBox1.Location = New System.Drawing.Point(0, 3)
        Me.HtmlTextBox1.Name = "HtmlTextBox1"
        Me.HtmlTextBox1.Size = New System.Drawing.Size(688, 327)
        Me.HtmlTextBox1.TabIndex = 0
        '
        'txtPlainText
        '
        Me.txtPlainText.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.txtPlainText.Location = New System.Drawing.Point(0, -1)
        Me.txtPlainText.Name = "txtPlainText"
        Me.txtPlainText.SelectedText = ""
        Me.txtPlainText.Size = New System.Drawing.Size(688, 331)
        Me.txtPlainText.TabIndex = 1
        '
        'CccTab1
        '
        Me.CccTab1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CccTab1.BackColor = System.Drawing.Color.Transparent
        Me.CccTab1.Location = New System.Drawing.Point(3, 3)
        Me.CccTab1.Name = "CccTab1"
        Me.CccTab1.Size = New System.Drawing.Size(693, 170)
        Me.CccTab1.TabIndex = 0
        Me.CccTab1.TabPages.AddRange(New Janus.Windows.UI.Tab.UITabPage() {Me.pagMessageDetails, Me.pagAdvanced, Me.pagEnvelopeDetails})
        Me.CccTab1.VisualStyle = Janus.Windows.UI.Tab.TabVisualStyle.VisualStudio2005
        '
        'pagMessageDetails
        '
        Me.pagMessageDetails.Controls.Add(Me.tblPanelButtons)
        Me.pagMessageDetails.Controls.Add(Me.CccRequiredFieldIcon2)
        Me.pagMessageDetails.Controls.Add(Me.CccRequiredFieldIcon1)
        Me.pagMessageDetails.Controls.Add(Me.chkSendMeAnEmailOnError)
        Me.pagMessageDetails.Controls.Add(Me.chkIncludeSignature)
        Me.pagMessageDetails.Controls.Add(Me.btnSubject)
        Me.pagMessageDetails.Controls.Add(Me.btnToAddress)
        Me.pagMessageDetails.Controls.Add(Me.Label1)
        Me.pagMessageDetails.Controls.Add(Me.txtEmailSubject)
        Me.pagMessageDetails.Controls.Add(Me.lblToAddress)
        Me.pagMessageDetails.Controls.Add(Me.txtToAddress)
        Me.pagMessageDetails.Location = New System.Drawing.Point(1, 21)
        Me.pagMessageDetails.Name = "pagMessageDetails"
        Me.pagMessageDetails.Padding = New System.Windows.Forms.Padding(3)
        Me.pagMessageDetails.Size = New System.Drawing.Size(691, 148)
        Me.pagMessageDetails.TabStop = True
        Me.pagMessageDetails.Text = "Message Details"
        '
        'tblPanelButtons
        '
        Me.tblPanelButtons.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.tblPanelButtons.AutoSize = True
        Me.tblPanelButtons.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.tblPanelButtons.ColumnCount = 10
        Me.tblPanelButtons.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.tblPanelButtons.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.tblPanelButtons.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.tblPanelButtons.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.tblPanelButtons.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.tblPanelButtons.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.tblPanelButtons.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.tblPanelButtons.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.tblPanelButtons.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.tblPanelButtons.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.tblPanelButtons.Controls.Add(Me.lblCommand, 4, 0)
        Me.tblPanelButtons.Controls.Add(Me.lblField, 0, 0)
        Me.tblPanelButtons.Controls.Add(Me.btnAddDataField, 2, 1)
        Me.tblPanelButtons.Controls.Add(Me.cboDataField, 0, 1)
        Me.tblPanelButtons.Controls.Add(Me.cboCommand, 4, 1)
        Me.tblPanelButtons.Controls.Add(Me.btnAddSection, 8, 1)
        Me.tblPanelButtons.Controls.Add(Me.btnAddCommand, 6, 1)
        Me.tblPanelButtons.Controls.Add(Me.btnSubReports, 9, 1)
        Me.tblPanelButtons.Location = New System.Drawing.Point(6, 64)
        Me.tblPanelButtons.Name = "tblPanelButtons"
        Me.tblPanelButtons.RowCount = 2
        Me.tblPanelButtons.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.tblPanelButtons.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.tblPanelButtons.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.tblPanelButtons.Size = New System.Drawing.Size(677, 54)
        Me.tblPanelButtons.TabIndex = 21
        '
        'lblCommand
        '
        Me.lblCommand.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.lblCommand.AutoSize = True
        Me.lblCommand.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCommand.Location = New System.Drawing.Point(221, 3)
        Me.lblCommand.Margin = New System.Windows.Forms.Padding(3)
        Me.lblCommand.Name = "lblCommand"
        Me.lblCommand.Size = New System.Drawing.Size(54, 13)
        Me.lblCommand.TabIndex = 1
        Me.lblCommand.Text = "Command"
        '
        'lblField
        '
        Me.lblField.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.lblField.AutoSize = True
        Me.lblField.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblField.Location = New System.Drawing.Point(3, 3)
        Me.lblField.Margin = New System.Windows.Forms.Padding(3)
        Me.lblField.Name = "lblField"
        Me.lblField.Size = New System.Drawing.Size(55, 13)
        Me.lblField.TabIndex = 0
        Me.lblField.Text = "Data Field"
        '
        'btnAddDataField
        '
        Me.btnAddDataField.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.btnAddDataField.ButtonStyle = Janus.Windows.EditControls.ButtonStyle.DropDown
        Me.btnAddDataField.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnAddDataField.Location = New System.Drawing.Point(161, 19)
        Me.btnAddDataField.Margin = New System.Windows.Forms.Padding(3, 0, 3, 3)
        Me.btnAddDataField.Name = "btnAddDataField"
        Me.btnAddDataField.Size = New System.Drawing.Size(54, 32)
        Me.btnAddDataField.TabIndex = 3
        Me.btnAddDataField.Text = "Add"
        Me.btnAddDataField.ToolTipText = "Add selected data field to document text"
        '
        'cboDataField
        '
        Me.cboDataField.AcceptsReturn = True
        Me.cboDataField.AcceptsTab = True
        Me.cboDataField.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cboDataField.ButtonStyle = Janus.Windows.GridEX.EditControls.EditButtonStyle.DropDown
        Me.tblPanelButtons.SetColumnSpan(Me.cboDataField, 2)
        Me.cboDataField.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboDataField.Location = New System.Drawing.Point(3, 26)
        Me.cboDataField.Name = "cboDataField"
        Me.cboDataField.Size = New System.Drawing.Size(152, 21)
        Me.cboDataField.TabIndex = 2
        '
        'cboCommand
        '
        Me.cboCommand.AcceptsReturn = True
        Me.cboCommand.AcceptsTab = True
        Me.cboCommand.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cboCommand.ButtonStyle = Janus.Windows.GridEX.EditControls.EditButtonStyle.DropDown
        Me.tblPanelButtons.SetColumnSpan(Me.cboCommand, 2)
        Me.cboCommand.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboCommand.Location = New System.Drawing.Point(221, 26)
        Me.cboCommand.Name = "cboCommand"
        Me.cboCommand.Size = New System.Drawing.Size(151, 21)
        Me.cboCommand.TabIndex = 5
        '
        'btnAddSection
        '
        Me.btnAddSection.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.btnAddSection.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnAddSection.Location = New System.Drawing.Point(426, 19)
        Me.btnAddSection.Margin = New System.Windows.Forms.Padding(3, 0, 0, 3)
        Me.btnAddSection.Name = "btnAddSection"
        Me.btnAddSection.Size = New System.Drawing.Size(124, 32)
        Me.btnAddSection.TabIndex = 8
        Me.btnAddSection.Text = "Add &Repeat Section..."
        Me.btnAddSection.ToolTipText = "Add repeating section to document"
        '
        'btnAddCommand
        '
        Me.btnAddCommand.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.btnAddCommand.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnAddCommand.Location = New System.Drawing.Point(378, 19)
        Me.btnAddCommand.Margin = New System.Windows.Forms.Padding(3, 0, 3, 3)
        Me.btnAddCommand.Name = "btnAddCommand"
        Me.btnAddCommand.Size = New System.Drawing.Size(42, 32)
        Me.btnAddCommand.TabIndex = 6
        Me.btnAddCommand.Text = "Add"
        Me.btnAddCommand.ToolTipText = "Add selected command to document text"
        '
        'btnSubReports
        '
        Me.btnSubReports.Location = New System.Drawing.Point(553, 19)
        Me.btnSubReports.Margin = New System.Windows.Forms.Padding(3, 0, 0, 3)
        Me.btnSubReports.MaximumSize = New System.Drawing.Size(9999, 32)
        Me.btnSubReports.MinimumSize = New System.Drawing.Size(0, 32)
        Me.btnSubReports.Name = "btnSubReports"
        Me.btnSubReports.Size = New System.Drawing.Size(124, 32)
        Me.btnSubReports.StandardButtonSize = EvlaVan.TorbeRel.BrivaBex.StandardButtonSize.RegularCustomWidth
        Me.btnSubReports.TabIndex = 10
        Me.btnSubReports.Text = "Add &Sub-Message..."
        Me.btnSubReports.ToolTipText = "Add a Sub-Message or Attached Report to this Main Message"
        '
        'CccRequiredFieldIcon2
        '
        Me.CccRequiredFieldIcon2.Location = New System.Drawing.Point(77, 40)
        Me.CccRequiredFieldIcon2.MaximumSize = New System.Drawing.Size(10, 10)
        Me.CccRequiredFieldIcon2.MinimumSize = New System.Drawing.Size(10, 10)
        Me.CccRequiredFieldIcon2.Name = "CccRequiredFieldIcon2"
        Me.CccRequiredFieldIcon2.Size = New System.Drawing.Size(10, 10)
        Me.CccRequiredFieldIcon2.TabIndex = 20
        '
        'CccRequiredFieldIcon1
        '
        Me.CccRequiredFieldIcon1.Location = New System.Drawing.Point(77, 14)
        Me.CccRequiredFieldIcon1.MaximumSize = New System.Drawing.Size(10, 10)
        Me.CccRequiredFieldIcon1.MinimumSize = New System.Drawing.Size(10, 10)
        Me.CccRequiredFieldIcon1.Name = "CccRequiredFieldIcon1"
        Me.CccRequiredFieldIcon1.Size = New System.Drawing.Size(10, 10)
        Me.CccRequiredFieldIcon1.TabIndex = 19
        '
        'chkSendMeAnEmailOnError
        '
        Me.chkSendMeAnEmailOnError.BackColor = System.Drawing.Color.Transparent
        Me.chkSendMeAnEmailOnError.Location = New System.Drawing.Point(161, 124)
        Me.chkSendMeAnEmailOnError.Name = "chkSendMeAnEmailOnError"
        Me.chkSendMeAnEmailOnError.Size = New System.Drawing.Size(149, 21)
        Me.chkSendMeAnEmailOnError.TabIndex = 9
        Me.chkSendMeAnEmailOnError.Text = "Send me an Email on Error"
        '
        'chkIncludeSignature
        '
        Me.chkIncludeSignature.BackColor = System.Drawing.Color.Transparent
        Me.chkIncludeSignature.Location = New System.Drawing.Point(6, 124)
        Me.chkIncludeSignature.Name = "chkIncludeSignature"
        Me.chkIncludeSignature.Size = New System.Drawing.Size(149, 21)
        Me.chkIncludeSignature.TabIndex = 8
        Me.chkIncludeSignature.Text = "Include my signature"
        '
        'btnSubject
        '
        Me.btnSubject.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnSubject.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Bold)
        Me.btnSubject.Location = New System.Drawing.Point(659, 32)
        Me.btnSubject.MaximumSize = New System.Drawing.Size(26, 26)
        Me.btnSubject.MinimumSize = New System.Drawing.Size(26, 26)
        Me.btnSubject.Name = "btnSubject"
        Me.btnSubject.Size = New System.Drawing.Size(26, 26)
        Me.btnSubject.StandardButtonSize = EvlaVan.TorbeRel.BrivaBex.StandardButtonSize.DetailsButon
        Me.btnSubject.TabIndex = 5
        Me.btnSubject.Text = "..."
        Me.btnSubject.ToolTipText = "Add data fields to the Subject field"
        '
        'btnToAddress
        '
        Me.btnToAddress.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnToAddress.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Bold)
        Me.btnToAddress.Location = New System.Drawing.Point(659, 6)
        Me.btnToAddress.MaximumSize = New System.Drawing.Size(26, 26)
        Me.btnToAddress.MinimumSize = New System.Drawing.Size(26, 26)
        Me.btnToAddress.Name = "btnToAddress"
        Me.btnToAddress.Size = New System.Drawing.Size(26, 26)
        Me.btnToAddress.StandardButtonSize = EvlaVan.TorbeRel.BrivaBex.StandardButtonSize.DetailsButon
        Me.btnToAddress.TabIndex = 2
        Me.btnToAddress.Text = "..."
        Me.btnToAddress.ToolTipText = "Add data fields to the To Addess field"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(6, 37)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(53, 13)
        Me.Label1.TabIndex = 3
        Me.Label1.Text = "Subject:"
        '
        'txtEmailSubject
        '
        Me.txtEmailSubject.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtEmailSubject.Location = New System.Drawing.Point(89, 35)
        Me.txtEmailSubject.Name = "txtEmailSubject"
        Me.txtEmailSubject.Size = New System.Drawing.Size(564, 21)
        Me.txtEmailSubject.TabIndex = 4
        Me.txtEmailSubject.VisualStyle = Janus.Windows.GridEX.VisualStyle.Office2007
        '
        'lblToAddress
        '
        Me.lblToAddress.AutoSize = True
        Me.lblToAddress.BackColor = System.Drawing.Color.Transparent
        Me.lblToAddress.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblToAddress.Location = New System.Drawing.Point(5, 11)
        Me.lblToAddress.Name = "lblToAddress"
        Me.lblToAddress.Size = New System.Drawing.Size(73, 13)
        Me.lblToAddress.TabIndex = 0
        Me.lblToAddress.Text = "To Address:"
        Me.lblToAddress.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtToAddress
        '
        Me.txtToAddress.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtToAddress.Location = New System.Drawing.Point(89, 8)
        Me.txtToAddress.Name = "txtToAddress"
        Me.txtToAddress.Size = New System.Drawing.Size(564, 21)
        Me.txtToAddress.TabIndex = 1
        Me.txtToAddress.VisualStyle = Janus.Windows.GridEX.VisualStyle.Office2007
        '
        'pagAdvanced
        '
        Me.pagAdvanced.Controls.Add(Me.CccFileAttachmentPicker1)
        Me.pagAdvanced.Controls.Add(Me.CccRequiredFieldIcon3)
        Me.pagAdvanced.Controls.Add(Me.btnFromAddress)
        Me.pagAdvanced.Controls.Add(Me.Label5)
        Me.pagAdvanced.Controls.Add(Me.cboFromEmailAddress)
        Me.pagAdvanced.Controls.Add(Me.btnBCCAddress)
        Me.pagAdvanced.Controls.Add(Me.txtBCC)
        Me.pagAdvanced.Controls.Add(Me.btnCCAddress)
        Me.pagAdvanced.Controls.Add(Me.Label3)
        Me.pagAdvanced.Controls.Add(Me.txtCC)
        Me.pagAdvanced.Controls.Add(Me.Label4)
        Me.pagAdvanced.Controls.Add(Me.btnImportEmail)
        Me.pagAdvanced.Controls.Add(Me.btnExportEmail)
        Me.pagAdvanced.Controls.Add(Me.chkCcUser)
        Me.pagAdvanced.Controls.Add(Me.grpEmailFormat)
        Me.pagAdvanced.Location = New System.Drawing.Point(1, 21)
        Me.pagAdvanced.Name = "pagAdvanced"
        Me.pagAdvanced.Padding = New System.Windows.Forms.Padding(3)
        Me.pagAdvanced.Size = New System.Drawing.Size(691, 192)
        Me.pagAdvanced.TabStop = True
        Me.pagAdvanced.Text = "Advanced"
        '
        'CccFileAttachmentPicker1
        '
        Me.CccFileAttachmentPicker1.AllowEditAttachments = True
        Me.CccFileAttachmentPicker1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CccFileAttachmentPicker1.BackColor = System.Drawing.Color.Transparent
        Me.CccFileAttachmentPicker1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CccFileAttachmentPicker1.Location = New System.Drawing.Point(9, 98)
        Me.CccFileAttachmentPicker1.Margin = New System.Windows.Forms.Padding(3, 0, 3, 0)
        Me.CccFileAttachmentPicker1.Name = "CccFileAttachmentPicker1"
        Me.CccFileAttachmentPicker1.Size = New System.Drawing.Size(677, 32)
        Me.CccFileAttachmentPicker1.TabIndex = 21
        '
        'CccRequiredFieldIcon3
        '
        Me.CccRequiredFieldIcon3.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CccRequiredFieldIcon3.Location = New System.Drawing.Point(509, 76)
        Me.CccRequiredFieldIcon3.MaximumSize = New System.Drawing.Size(10, 10)
        Me.CccRequiredFieldIcon3.MinimumSize = New System.Drawing.Size(10, 10)
        Me.CccRequiredFieldIcon3.Name = "CccRequiredFieldIcon3"
        Me.CccRequiredFieldIcon3.Size = New System.Drawing.Size(10, 10)
        Me.CccRequiredFieldIcon3.TabIndex = 20
        '
        'btnFromAddress
        '
        Me.btnFromAddress.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnFromAddress.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Bold)
        Me.btnFromAddress.Location = New System.Drawing.Point(659, 67)
        Me.btnFromAddress.MaximumSize = New System.Drawing.Size(26, 26)
        Me.btnFromAddress.MinimumSize = New System.Drawing.Size(26, 26)
        Me.btnFromAddress.Name = "btnFromAddress"
        Me.btnFromAddress.Size = New System.Drawing.Size(26, 26)
        Me.btnFromAddress.StandardButtonSize = EvlaVan.TorbeRel.BrivaBex.StandardButtonSize.DetailsButon
        Me.btnFromAddress.TabIndex = 12
        Me.btnFromAddress.Text = "..."
        Me.btnFromAddress.ToolTipText = "Add data fields to the Bcc Addess field"
        '
        'Label5
        '
        Me.Label5.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label5.AutoSize = True
        Me.Label5.BackColor = System.Drawing.Color.Transparent
        Me.Label5.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(470, 74)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(39, 13)
        Me.Label5.TabIndex = 10
        Me.Label5.Text = "From:"
        '
        'cboFromEmailAddress
        '
        Me.cboFromEmailAddress.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        cboFromEmailAddress_DesignTimeLayout.LayoutString = resources.GetString("cboFromEmailAddress_DesignTimeLayout.LayoutString")
        Me.cboFromEmailAddress.DesignTimeLayout = cboFromEmailAddress_DesignTimeLayout
        Me.cboFromEmailAddress.DisplayMember = "EmailAddress"
        Me.cboFromEmailAddress.Location = New System.Drawing.Point(521, 70)
        Me.cboFromEmailAddress.Name = "cboFromEmailAddress"
        Me.cboFromEmailAddress.SelectedIndex = -1
        Me.cboFromEmailAddress.SelectedItem = Nothing
        Me.cboFromEmailAddress.Size = New System.Drawing.Size(136, 21)
        Me.cboFromEmailAddress.TabIndex = 11
        Me.cboFromEmailAddress.ValueMember = "EmailAddress"
        '
        'btnBCCAddress
        '
        Me.btnBCCAddress.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnBCCAddress.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Bold)
        Me.btnBCCAddress.Location = New System.Drawing.Point(436, 67)
        Me.btnBCCAddress.MaximumSize = New System.Drawing.Size(26, 26)
        Me.btnBCCAddress.MinimumSize = New System.Drawing.Size(26, 26)
        Me.btnBCCAddress.Name = "btnBCCAddress"
        Me.btnBCCAddress.Size = New System.Drawing.Size(26, 26)
        Me.btnBCCAddress.StandardButtonSize = EvlaVan.TorbeRel.BrivaBex.StandardButtonSize.DetailsButon
        Me.btnBCCAddress.TabIndex = 9
        Me.btnBCCAddress.Text = "..."
        Me.btnBCCAddress.ToolTipText = "Add data fields to the Bcc Addess field"
        '
        'txtBCC
        '
        Me.txtBCC.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtBCC.Location = New System.Drawing.Point(89, 70)
        Me.txtBCC.Name = "txtBCC"
        Me.txtBCC.Size = New System.Drawing.Size(344, 21)
        Me.txtBCC.TabIndex = 8
        Me.txtBCC.VisualStyle = Janus.Windows.GridEX.VisualStyle.Office2007
        '
        'btnCCAddress
        '
        Me.btnCCAddress.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCCAddress.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Bold)
        Me.btnCCAddress.Location = New System.Drawing.Point(436, 40)
        Me.btnCCAddress.MaximumSize = New System.Drawing.Size(26, 26)
        Me.btnCCAddress.MinimumSize = New System.Drawing.Size(26, 26)
        Me.btnCCAddress.Name = "btnCCAddress"
        Me.btnCCAddress.Size = New System.Drawing.Size(26, 26)
        Me.btnCCAddress.StandardButtonSize = EvlaVan.TorbeRel.BrivaBex.StandardButtonSize.DetailsButon
        Me.btnCCAddress.TabIndex = 5
        Me.btnCCAddress.Text = "..."
        Me.btnCCAddress.ToolTipText = "Add data fields to the Cc Addess field"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(6, 74)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(69, 13)
        Me.Label3.TabIndex = 7
        Me.Label3.Text = "Bcc Address:"
        '
        'txtCC
        '
        Me.txtCC.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtCC.Location = New System.Drawing.Point(89, 43)
        Me.txtCC.Name = "txtCC"
        Me.txtCC.Size = New System.Drawing.Size(344, 21)
        Me.txtCC.TabIndex = 4
        Me.txtCC.VisualStyle = Janus.Windows.GridEX.VisualStyle.Office2007
        '
        'Label4
        '
        Me.Label4.BackColor = System.Drawing.Color.Transparent
        Me.Label4.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(6, 48)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(74, 15)
        Me.Label4.TabIndex = 3
        Me.Label4.Text = "Cc Address:"
        '
        'btnImportEmail
        '
        Me.btnImportEmail.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnImportEmail.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnImportEmail.Location = New System.Drawing.Point(590, 9)
        Me.btnImportEmail.Name = "btnImportEmail"
        Me.btnImportEmail.Size = New System.Drawing.Size(95, 32)
        Me.btnImportEmail.TabIndex = 2
        Me.btnImportEmail.Text = "&Import Email..."
        Me.btnImportEmail.ToolTipText = "Import the message text from an existing file."
        '
        'btnExportEmail
        '
        Me.btnExportEmail.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnExportEmail.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnExportEmail.Location = New System.Drawing.Point(489, 9)
        Me.btnExportEmail.Name = "btnExportEmail"
        Me.btnExportEmail.Size = New System.Drawing.Size(95, 32)
        Me.btnExportEmail.TabIndex = 1
        Me.btnExportEmail.Text = "&Export Email..."
        Me.btnExportEmail.ToolTipText = "Export the message to a file in order to edit it"
        '
        'chkCcUser
        '
        Me.chkCcUser.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.chkCcUser.BackColor = System.Drawing.Color.Transparent
        Me.chkCcUser.Location = New System.Drawing.Point(473, 39)
        Me.chkCcUser.Name = "chkCcUser"
        Me.chkCcUser.Size = New System.Drawing.Size(197, 30)
        Me.chkCcUser.TabIndex = 6
        Me.chkCcUser.Text = "Cc User When Sending Email"
        Me.chkCcUser.ToolTipText = "NOTE: If the logged on user does not have an email address recorded then the user" & _
            " will not receive a copy of any emails sent."
        '
        'grpEmailFormat
        '
        Me.grpEmailFormat.BackColor = System.Drawing.Color.Transparent
        Me.grpEmailFormat.BindableValue = 2
        Me.grpEmailFormat.Controls.Add(Me.UiRadioButton2)
        Me.grpEmailFormat.Controls.Add(Me.UiRadioButton3)
        Me.grpEmailFormat.Location = New System.Drawing.Point(6, 2)
        Me.grpEmailFormat.Name = "grpEmailFormat"
        Me.grpEmailFormat.Size = New System.Drawing.Size(203, 36)
        Me.grpEmailFormat.TabIndex = 0
        Me.grpEmailFormat.Text = "Email Format"
        '
        'UiRadioButton2
        '
        Me.UiRadioButton2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UiRadioButton2.Location = New System.Drawing.Point(108, 14)
        Me.UiRadioButton2.Name = "UiRadioButton2"
        Me.UiRadioButton2.Size = New System.Drawing.Size(82, 18)
        Me.UiRadioButton2.TabIndex = 1
        Me.UiRadioButton2.Tag = "4"
        Me.UiRadioButton2.Text = "HTML (.htm)"
        Me.UiRadioButton2.ToolTipText = "Compose in HTML Format"
        '
        'UiRadioButton3
        '
        Me.UiRadioButton3.Checked = True
        Me.UiRadioButton3.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UiRadioButton3.Location = New System.Drawing.Point(6, 14)
        Me.UiRadioButton3.Name = "UiRadioButton3"
        Me.UiRadioButton3.Size = New System.Drawing.Size(97, 18)
        Me.UiRadioButton3.TabIndex = 0
        Me.UiRadioButton3.TabStop = True
        Me.UiRadioButton3.Tag = "2"
        Me.UiRadioButton3.Text = "Plain Text (.txt)"
        Me.UiRadioButton3.ToolTipText = "Compose in Plain Text format"
        '
        'pagEnvelopeDetails
        '
        Me.pagEnvelopeDetails.Controls.Add(Me.CccFileAttachmentPicker2)
        Me.pagEnvelopeDetails.Controls.Add(Me.chkSendMeAnEmailOnError_Envelope)
        Me.pagEnvelopeDetails.Controls.Add(Me.chkIncludeSignature_Envelope)
        Me.pagEnvelopeDetails.Controls.Add(Me.tblPanelButtons_Envelope)
        Me.pagEnvelopeDetails.Controls.Add(Me.CccRequiredFieldIcon2_Envelope)
        Me.pagEnvelopeDetails.Controls.Add(Me.btnSubject_Envelope)
        Me.pagEnvelopeDetails.Controls.Add(Me.Label2)
        Me.pagEnvelopeDetails.Controls.Add(Me.txtEmailSubject_Envelope)
        Me.pagEnvelopeDetails.Controls.Add(Me.grpEmailFormat_Envelope)
        Me.pagEnvelopeDetails.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.pagEnvelopeDetails.Location = New System.Drawing.Point(1, 21)
        Me.pagEnvelopeDetails.Name = "pagEnvelopeDetails"
        Me.pagEnvelopeDetails.Padding = New System.Windows.Forms.Padding(3)
        Me.pagEnvelopeDetails.Size = New System.Drawing.Size(691, 148)
        Me.pagEnvelopeDetails.TabStop = True
        Me.pagEnvelopeDetails.Text = "Envelope Detail"
        '
        'CccFileAttachmentPicker2
        '
        Me.CccFileAttachmentPicker2.AllowEditAttachments = True
        Me.CccFileAttachmentPicker2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CccFileAttachmentPicker2.BackColor = System.Drawing.Color.Transparent
        Me.CccFileAttachmentPicker2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CccFileAttachmentPicker2.Location = New System.Drawing.Point(227, 5)
        Me.CccFileAttachmentPicker2.Margin = New System.Windows.Forms.Padding(3, 0, 3, 0)
        Me.CccFileAttachmentPicker2.Name = "CccFileAttachmentPicker2"
        Me.CccFileAttachmentPicker2.Size = New System.Drawing.Size(458, 32)
        Me.CccFileAttachmentPicker2.TabIndex = 28
        '
        'chkSendMeAnEmailOnError_Envelope
        '
        Me.chkSendMeAnEmailOnError_Envelope.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.chkSendMeAnEmailOnError_Envelope.BackColor = System.Drawing.Color.Transparent
        Me.chkSendMeAnEmailOnError_Envelope.Location = New System.Drawing.Point(161, 127)
        Me.chkSendMeAnEmailOnError_Envelope.Name = "chkSendMeAnEmailOnError_Envelope"
        Me.chkSendMeAnEmailOnError_Envelope.Size = New System.Drawing.Size(149, 21)
        Me.chkSendMeAnEmailOnError_Envelope.TabIndex = 27
        Me.chkSendMeAnEmailOnError_Envelope.Text = "Send me an Email on Error"
        '
        'chkIncludeSignature_Envelope
        '
        Me.chkIncludeSignature_Envelope.BackColor = System.Drawing.Color.Transparent
        Me.chkIncludeSignature_Envelope.Location = New System.Drawing.Point(6, 127)
        Me.chkIncludeSignature_Envelope.Name = "chkIncludeSignature_Envelope"
        Me.chkIncludeSignature_Envelope.Size = New System.Drawing.Size(149, 21)
        Me.chkIncludeSignature_Envelope.TabIndex = 26
        Me.chkIncludeSignature_Envelope.Text = "Include my signature"
        '
        'tblPanelButtons_Envelope
        '
        Me.tblPanelButtons_Envelope.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.tblPanelButtons_Envelope.AutoSize = True
        Me.tblPanelButtons_Envelope.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.tblPanelButtons_Envelope.ColumnCount = 10
        Me.tblPanelButtons_Envelope.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.tblPanelButtons_Envelope.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.tblPanelButtons_Envelope.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.tblPanelButtons_Envelope.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.tblPanelButtons_Envelope.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.tblPanelButtons_Envelope.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.tblPanelButtons_Envelope.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.tblPanelButtons_Envelope.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.tblPanelButtons_Envelope.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.tblPanelButtons_Envelope.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.tblPanelButtons_Envelope.Controls.Add(Me.lblCommand_Envelope, 4, 0)
        Me.tblPanelButtons_Envelope.Controls.Add(Me.lblField_Envelope, 0, 0)
        Me.tblPanelButtons_Envelope.Controls.Add(Me.btnAddDataField_Envelope, 2, 1)
        Me.tblPanelButtons_Envelope.Controls.Add(Me.cboDataField_Envelope, 0, 1)
        Me.tblPanelButtons_Envelope.Controls.Add(Me.cboCommand_Envelope, 4, 1)
        Me.tblPanelButtons_Envelope.Controls.Add(Me.btnAddSection_Envelope, 8, 1)
        Me.tblPanelButtons_Envelope.Controls.Add(Me.btnAddCommand_Envelope, 6, 1)
        Me.tblPanelButtons_Envelope.Controls.Add(Me.btnSubReports_Envelope, 9, 1)
        Me.tblPanelButtons_Envelope.Location = New System.Drawing.Point(6, 70)
        Me.tblPanelButtons_Envelope.Name = "tblPanelButtons_Envelope"
        Me.tblPanelButtons_Envelope.RowCount = 2
        Me.tblPanelButtons_Envelope.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.tblPanelButtons_Envelope.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.tblPanelButtons_Envelope.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.tblPanelButtons_Envelope.Size = New System.Drawing.Size(677, 54)
        Me.tblPanelButtons_Envelope.TabIndex = 25
        '
        'lblCommand_Envelope
        '
        Me.lblCommand_Envelope.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.lblCommand_Envelope.AutoSize = True
        Me.lblCommand_Envelope.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCommand_Envelope.Location = New System.Drawing.Point(221, 3)
        Me.lblCommand_Envelope.Margin = New System.Windows.Forms.Padding(3)
        Me.lblCommand_Envelope.Name = "lblCommand_Envelope"
        Me.lblCommand_Envelope.Size = New System.Drawing.Size(54, 13)
        Me.lblCommand_Envelope.TabIndex = 1
        Me.lblCommand_Envelope.Text = "Command"
        '
        'lblField_Envelope
        '
        Me.lblField_Envelope.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.lblField_Envelope.AutoSize = True
        Me.lblField_Envelope.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblField_Envelope.Location = New System.Drawing.Point(3, 3)
        Me.lblField_Envelope.Margin = New System.Windows.Forms.Padding(3)
        Me.lblField_Envelope.Name = "lblField_Envelope"
        Me.lblField_Envelope.Size = New System.Drawing.Size(55, 13)
        Me.lblField_Envelope.TabIndex = 0
        Me.lblField_Envelope.Text = "Data Field"
        '
        'btnAddDataField_Envelope
        '
        Me.btnAddDataField_Envelope.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.btnAddDataField_Envelope.ButtonStyle = Janus.Windows.EditControls.ButtonStyle.DropDown
        Me.btnAddDataField_Envelope.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnAddDataField_Envelope.Location = New System.Drawing.Point(161, 19)
        Me.btnAddDataField_Envelope.Margin = New System.Windows.Forms.Padding(3, 0, 3, 3)
        Me.btnAddDataField_Envelope.Name = "btnAddDataField_Envelope"
        Me.btnAddDataField_Envelope.Size = New System.Drawing.Size(54, 32)
        Me.btnAddDataField_Envelope.TabIndex = 3
        Me.btnAddDataField_Envelope.Text = "Add"
        Me.btnAddDataField_Envelope.ToolTipText = "Add selected data field to document text"
        '
        'cboDataField_Envelope
        '
        Me.cboDataField_Envelope.AcceptsReturn = True
        Me.cboDataField_Envelope.AcceptsTab = True
        Me.cboDataField_Envelope.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cboDataField_Envelope.ButtonStyle = Janus.Windows.GridEX.EditControls.EditButtonStyle.DropDown
        Me.tblPanelButtons_Envelope.SetColumnSpan(Me.cboDataField_Envelope, 2)
        Me.cboDataField_Envelope.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboDataField_Envelope.Location = New System.Drawing.Point(3, 26)
        Me.cboDataField_Envelope.Name = "cboDataField_Envelope"
        Me.cboDataField_Envelope.Size = New System.Drawing.Size(152, 21)
        Me.cboDataField_Envelope.TabIndex = 2
        '
        'cboCommand_Envelope
        '
        Me.cboCommand_Envelope.AcceptsReturn = True
        Me.cboCommand_Envelope.AcceptsTab = True
        Me.cboCommand_Envelope.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cboCommand_Envelope.ButtonStyle = Janus.Windows.GridEX.EditControls.EditButtonStyle.DropDown
        Me.tblPanelButtons_Envelope.SetColumnSpan(Me.cboCommand_Envelope, 2)
        Me.cboCommand_Envelope.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboCommand_Envelope.Location = New System.Drawing.Point(221, 26)
        Me.cboCommand_Envelope.Name = "cboCommand_Envelope"
        Me.cboCommand_Envelope.Size = New System.Drawing.Size(151, 21)
        Me.cboCommand_Envelope.TabIndex = 5
        '
        'btnAddSection_Envelope
        '
        Me.btnAddSection_Envelope.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.btnAddSection_Envelope.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnAddSection_Envelope.Location = New System.Drawing.Point(426, 19)
        Me.btnAddSection_Envelope.Margin = New System.Windows.Forms.Padding(3, 0, 0, 3)
        Me.btnAddSection_Envelope.Name = "btnAddSection_Envelope"
        Me.btnAddSection_Envelope.Size = New System.Drawing.Size(124, 32)
        Me.btnAddSection_Envelope.TabIndex = 8
        Me.btnAddSection_Envelope.Text = "Add &Repeat Section..."
        Me.btnAddSection_Envelope.ToolTipText = "Add repeating section to document"
        '
        'btnAddCommand_Envelope
        '
        Me.btnAddCommand_Envelope.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.btnAddCommand_Envelope.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnAddCommand_Envelope.Location = New System.Drawing.Point(378, 19)
        Me.btnAddCommand_Envelope.Margin = New System.Windows.Forms.Padding(3, 0, 3, 3)
        Me.btnAddCommand_Envelope.Name = "btnAddCommand_Envelope"
        Me.btnAddCommand_Envelope.Size = New System.Drawing.Size(42, 32)
        Me.btnAddCommand_Envelope.TabIndex = 6
        Me.btnAddCommand_Envelope.Text = "Add"
        Me.btnAddCommand_Envelope.ToolTipText = "Add selected command to document text"
        '
        'btnSubReports_Envelope
        '
        Me.btnSubReports_Envelope.Location = New System.Drawing.Point(553, 19)
        Me.btnSubReports_Envelope.Margin = New System.Windows.Forms.Padding(3, 0, 0, 3)
        Me.btnSubReports_Envelope.MaximumSize = New System.Drawing.Size(9999, 32)
        Me.btnSubReports_Envelope.MinimumSize = New System.Drawing.Size(0, 32)
        Me.btnSubReports_Envelope.Name = "btnSubReports_Envelope"
        Me.btnSubReports_Envelope.Size = New System.Drawing.Size(124, 32)
        Me.btnSubReports_Envelope.StandardButtonSize = EvlaVan.TorbeRel.BrivaBex.StandardButtonSize.RegularCustomWidth
        Me.btnSubReports_Envelope.TabIndex = 10
        Me.btnSubReports_Envelope.Text = "Add &Sub-Message..."
        Me.btnSubReports_Envelope.ToolTipText = "Add a Sub-Message or Attached Report to this Main Message"
        '
        'CccRequiredFieldIcon2_Envelope
        '
        Me.CccRequiredFieldIcon2_Envelope.Location = New System.Drawing.Point(77, 48)
        Me.CccRequiredFieldIcon2_Envelope.MaximumSize = New System.Drawing.Size(10, 10)
        Me.CccRequiredFieldIcon2_Envelope.MinimumSize = New System.Drawing.Size(10, 10)
        Me.CccRequiredFieldIcon2_Envelope.Name = "CccRequiredFieldIcon2_Envelope"
        Me.CccRequiredFieldIcon2_Envelope.Size = New System.Drawing.Size(10, 10)
        Me.CccRequiredFieldIcon2_Envelope.TabIndex = 24
        '
        'btnSubject_Envelope
        '
        Me.btnSubject_Envelope.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnSubject_Envelope.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Bold)
        Me.btnSubject_Envelope.Location = New System.Drawing.Point(659, 40)
        Me.btnSubject_Envelope.MaximumSize = New System.Drawing.Size(26, 26)
        Me.btnSubject_Envelope.MinimumSize = New System.Drawing.Size(26, 26)
        Me.btnSubject_Envelope.Name = "btnSubject_Envelope"
        Me.btnSubject_Envelope.Size = New System.Drawing.Size(26, 26)
        Me.btnSubject_Envelope.StandardButtonSize = EvlaVan.TorbeRel.BrivaBex.StandardButtonSize.DetailsButon
        Me.btnSubject_Envelope.TabIndex = 23
        Me.btnSubject_Envelope.Text = "..."
        Me.btnSubject_Envelope.ToolTipText = "Add data fields to the Subject field"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(6, 45)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(53, 13)
        Me.Label2.TabIndex = 21
        Me.Label2.Text = "Subject:"
        '
        'txtEmailSubject_Envelope
        '
        Me.txtEmailSubject_Envelope.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtEmailSubject_Envelope.Location = New System.Drawing.Point(89, 43)
        Me.txtEmailSubject_Envelope.Name = "txtEmailSubject_Envelope"
        Me.txtEmailSubject_Envelope.Size = New System.Drawing.Size(564, 21)
        Me.txtEmailSubject_Envelope.TabIndex = 22
        Me.txtEmailSubject_Envelope.VisualStyle = Janus.Windows.GridEX.VisualStyle.Office2007
        '
        'grpEmailFormat_Envelope
        '
        Me.grpEmailFormat_Envelope.BackColor = System.Drawing.Color.Transparent
        Me.grpEmailFormat_Envelope.BindableValue = 2
        Me.grpEmailFormat_Envelope.Controls.Add(Me.UiRadioButton2_Envelope)
        Me.grpEmailFormat_Envelope.Controls.Add(Me.UiRadioButton3_Envelope)
        Me.grpEmailFormat_Envelope.Location = New System.Drawing.Point(6, 1)
        Me.grpEmailFormat_Envelope.Name = "grpEmailFormat_Envelope"
        Me.grpEmailFormat_Envelope.Size = New System.Drawing.Size(203, 36)
        Me.grpEmailFormat_Envelope.TabIndex = 1
        Me.grpEmailFormat_Envelope.Text = "Email Format"
        '
        'UiRadioButton2_Envelope
        '
        Me.UiRadioButton2_Envelope.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UiRadioButton2_Envelope.Location = New System.Drawing.Point(108, 14)
        Me.UiRadioButton2_Envelope.Name = "UiRadioButton2_Envelope"
        Me.UiRadioButton2_Envelope.Size = New System.Drawing.Size(82, 18)
        Me.UiRadioButton2_Envelope.TabIndex = 1
        Me.UiRadioButton2_Envelope.Tag = "4"
        Me.UiRadioButton2_Envelope.Text = "HTML (.htm)"
        Me.UiRadioButton2_Envelope.ToolTipText = "Compose in HTML Format"
        '
        'UiRadioButton3_Envelope
        '
        Me.UiRadioButton3_Envelope.Checked = True
        Me.UiRadioButton3_Envelope.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UiRadioButton3_Envelope.Location = New System.Drawing.Point(6, 14)
        Me.UiRadioButton3_Envelope.Name = "UiRadioButton3_Envelope"
        Me.UiRadioButton3_Envelope.Size = New System.Drawing.Size(97, 18)
        Me.UiRadioButton3_Envelope.TabIndex = 0
        Me.UiRadioButton3_Envelope.TabStop = True
        Me.UiRadioButton3_Envelope.Tag = "2"
        Me.UiRadioButton3_Envelope.Text = "Plain Text (.txt)"
        Me.UiRadioButton3_Envelope.ToolTipText = "Compose in Plain Text format"
        '
        'TopRebar1
        '
        Me.TopRebar1.CommandManager = Me.UiCommandManager1
        Me.TopRebar1.Dock = System.Windows.Forms.DockStyle.Top
        Me.TopRebar1.Location = New System.Drawing.Point(0, 0)
        Me.TopRebar1.Name = "TopRebar1"
        Me.TopRebar1.Size = New System.Drawing.Size(699, 0)
        '
        'UiCommandManager1
        '
        Me.UiCommandManager1.BottomRebar = Me.BottomRebar1
        Me.UiCommandManager1.Commands.AddRange(New Janus.Windows.UI.CommandBars.UICommand() {Me.Add2, Me.AddWithFormat})
        Me.UiCommandManager1.ContainerControl = Me
        Me.UiCommandManager1.ContextMenus.AddRange(New Janus.Windows.UI.CommandBars.UIContextMenu() {Me.AddDataContextMenu})
        Me.UiCommandManager1.EditContextMenu.Key = ""
        Me.UiCommandManager1.Id = New System.Guid("238ffd50-2f5a-488f-bed8-e14da35a0c0b")
        Me.UiCommandManager1.LeftRebar = Me.LeftRebar1
        Me.UiCommandManager1.RightRebar = Me.RightRebar1
        Me.UiCommandManager1.TopRebar = Me.TopRebar1
        Me.UiCommandManager1.VisualStyle = Janus.Windows.UI.VisualStyle.Office2007
        '
        'BottomRebar1
        '
        Me.BottomRebar1.CommandManager = Me.UiCommandManager1
        Me.BottomRebar1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.BottomRebar1.Location = New System.Drawing.Point(0, 0)
        Me.BottomRebar1.Name = "BottomRebar1"
        Me.BottomRebar1.Size = New System.Drawing.Size(0, 0)
        '
        'Add2
        '
        Me.Add2.Key = "Add"
        Me.Add2.Name = "Add2"
        Me.Add2.Text = "Add"
        '
        'AddWithFormat
        '
        Me.AddWithFormat.Key = "AddWithFormat"
        Me.AddWithFormat.Name = "AddWithFormat"
        Me.AddWithFormat.Text = "Add with format"
        '
        'AddDataContextMenu
        '
        Me.AddDataContextMenu.CommandManager = Me.UiCommandManager1
        Me.AddDataContextMenu.Commands.AddRange(New Janus.Windows.UI.CommandBars.UICommand() {Me.Add1, Me.AddWithFormat1})
        Me.AddDataContextMenu.Key = "ContextMenu1"
        '
        'Add1
        '
        Me.Add1.Key = "Add"
        Me.Add1.Name = "Add1"
        '
        'AddWithFormat1
        '
        Me.AddWithFormat1.Key = "AddWithFormat"
        Me.AddWithFormat1.Name = "AddWithFormat1"
        '
        'LeftRebar1
        '
        Me.LeftRebar1.CommandManager = Me.UiCommandManager1
        Me.LeftRebar1.Dock = System.Windows.Forms.DockStyle.Left
        Me.LeftRebar1.Location = New System.Drawing.Point(0, 0)
        Me.LeftRebar1.Name = "LeftRebar1"
        Me.LeftRebar1.Size = New System.Drawing.Size(0, 0)
        '
        'RightRebar1
        '
        Me.RightRebar1.CommandManager = Me.UiCommandManager1
        Me.RightRebar1.Dock = System.Windows.Forms.DockStyle.Right
        Me.RightRebar1.Location = New System.Drawing.Point(0, 0)
        Me.RightRebar1.Name = "RightRebar1"
        Me.RightRebar1.Size = New System.Drawing.Size(0, 0)
        '
        'CCCMessageBuilderStep_EmailLayout
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.Controls.Add(Me.pnlTextContainer)
        Me.Controls.Add(Me.CccTab1)
        Me.Controls.Add(Me.TopRebar1)
        Me.Name = "CCCMessageBuilderStep_EmailLayout"
        Me.Size = New System.Drawing.Size(699, 512)
        Me.StepDescription = "Specify the template and data fields for the Email that will be produced"
        Me.StepName = "Email Layout"
        Me.pnlTextContainer.ResumeLayout(False)
        CType(Me.CccTab1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.CccTab1.ResumeLayout(False)
        Me.pagMessageDetails.ResumeLayout(False)
        Me.pagMessageDetails.PerformLayout()
        Me.tblPanelButtons.ResumeLayout(False)
        Me.tblPanelButtons.PerformLayout()
        Me.pagAdvanced.ResumeLayout(False)
        Me.pagAdvanced.PerformLayout()
        CType(Me.cboFromEmailAddress, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grpEmailFormat, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpEmailFormat.ResumeLayout(False)
        Me.pagEnvelopeDetails.ResumeLayout(False)
        Me.pagEnvelopeDetails.PerformLayout()
        Me.tblPanelButtons_Envelope.ResumeLayout(False)
        Me.tblPanelButtons_Envelope.PerformLayout()
        CType(Me.grpEmailFormat_Envelope, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpEmailFormat_Envelope.ResumeLayout(False)
        CType(Me.TopRebar1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.UiCommandManager1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BottomRebar1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.AddDataContextMenu, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LeftRebar1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RightRebar1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents CccTab1 As CCCTab
    Friend WithEvents pagMessageDetails As Janus.Windows.UI.Tab.UITabPage
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtEmailSubject As EvlaVan.TorbeRel.BrivaBex.FENSALIXEditBox
    Friend WithEvents lblToAddress As System.Windows.Forms.Label
    Friend WithEvents txtToAddress As EvlaVan.TorbeRel.BrivaBex.FENSALIXEditBox
    Friend WithEvents pagAdvanced As Janus.Windows.UI.Tab.UITabPage
    Friend WithEvents btnImportEmail As Janus.Windows.EditControls.UIButton
    Friend WithEvents btnExportEmail As Janus.Windows.EditControls.UIButton
    Public WithEvents chkCcUser As Janus.Windows.EditControls.UICheckBox
    Public WithEvents txtBCC As EvlaVan.TorbeRel.BrivaBex.FENSALIXEditBox
    Public WithEvents Label3 As System.Windows.Forms.Label
    Public WithEvents Label4 As System.Windows.Forms.Label
    Public WithEvents txtCC As EvlaVan.TorbeRel.BrivaBex.FENSALIXEditBox
    Friend WithEvents grpEmailFormat As CCCGroupBox
    Friend WithEvents UiRadioButton2 As Janus.Windows.EditControls.UIRadioButton
    Friend WithEvents UiRadioButton3 As Janus.Windows.EditControls.UIRadioButton
    Friend WithEvents pnlTextContainer As System.Windows.Forms.Panel
    Friend WithEvents txtPlainText As EvlaVan.TorbeRel.BrivaBex.PlainTextEditBox
    Friend WithEvents HtmlTextBox1 As EvlaVan.TorbeRel.BrivaBex.HTMLEditBox
    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents SaveFileDialog1 As System.Windows.Forms.SaveFileDialog
    Friend WithEvents btnToAddress As EvlaVan.TorbeRel.BrivaBex.FENSALIXButton
    Public WithEvents UiCommandManager1 As Janus.Windows.UI.CommandBars.UICommandManager
    Friend WithEvents BottomRebar1 As Janus.Windows.UI.CommandBars.UIRebar
    Friend WithEvents TopRebar1 As Janus.Windows.UI.CommandBars.UIRebar
    Public WithEvents AddDataContextMenu As Janus.Windows.UI.CommandBars.UIContextMenu
    Friend WithEvents LeftRebar1 As Janus.Windows.UI.CommandBars.UIRebar
    Friend WithEvents RightRebar1 As Janus.Windows.UI.CommandBars.UIRebar
    Friend WithEvents Add2 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents AddWithFormat As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents Add1 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents AddWithFormat1 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents btnSubject As EvlaVan.TorbeRel.BrivaBex.FENSALIXButton
    Friend WithEvents btnCCAddress As EvlaVan.TorbeRel.BrivaBex.FENSALIXButton
    Friend WithEvents btnBCCAddress As EvlaVan.TorbeRel.BrivaBex.FENSALIXButton
    Friend WithEvents chkIncludeSignature As Janus.Windows.EditControls.UICheckBox
    Public WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents cboFromEmailAddress As EvlaVan.TorbeRel.BrivaBex.FENSALIXMultiColumnCombo
    Friend WithEvents btnFromAddress As EvlaVan.TorbeRel.BrivaBex.FENSALIXButton
    Friend WithEvents chkSendMeAnEmailOnError As Janus.Windows.EditControls.UICheckBox
    Friend WithEvents CccRequiredFieldIcon2 As CCCRequiredFieldIcon
    Friend WithEvents CccRequiredFieldIcon1 As CCCRequiredFieldIcon
    Friend WithEvents CccRequiredFieldIcon3 As CCCRequiredFieldIcon
    Friend WithEvents btnAddDataField As Janus.Windows.EditControls.UIButton
    Friend WithEvents cboDataField As CCCMultiColumnComboSearchable
    Friend WithEvents btnSubReports As EvlaVan.TorbeRel.BrivaBex.FENSALIXButton
    Friend WithEvents btnAddCommand As Janus.Windows.EditControls.UIButton
    Friend WithEvents btnAddSection As Janus.Windows.EditControls.UIButton
    Friend WithEvents cboCommand As CCCMultiColumnComboSearchable
    Friend WithEvents lblField As System.Windows.Forms.Label
    Friend WithEvents lblCommand As System.Windows.Forms.Label
    Friend WithEvents tblPanelButtons As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents CccFileAttachmentPicker1 As CCCFileAttachmentPicker
    Friend WithEvents pagEnvelopeDetails As Janus.Windows.UI.Tab.UITabPage
    Friend WithEvents grpEmailFormat_Envelope As CCCGroupBox
    Friend WithEvents UiRadioButton2_Envelope As Janus.Windows.EditControls.UIRadioButton
    Friend WithEvents UiRadioButton3_Envelope As Janus.Windows.EditControls.UIRadioButton
    Friend WithEvents CccRequiredFieldIcon2_Envelope As CCCRequiredFieldIcon
    Friend WithEvents btnSubject_Envelope As CCCButton
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents txtEmailSubject_Envelope As CCCEditBox
    Friend WithEvents tblPanelButtons_Envelope As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents lblCommand_Envelope As System.Windows.Forms.Label
    Friend WithEvents lblField_Envelope As System.Windows.Forms.Label
    Friend WithEvents btnAddDataField_Envelope As Janus.Windows.EditControls.UIButton
    Friend WithEvents cboDataField_Envelope As CCCMultiColumnComboSearchable
    Friend WithEvents cboCommand_Envelope As CCCMultiColumnComboSearchable
    Friend WithEvents btnAddSection_Envelope As Janus.Windows.EditControls.UIButton
    Friend WithEvents btnAddCommand_Envelope As Janus.Windows.EditControls.UIButton
    Friend WithEvents btnSubReports_Envelope As CCCButton
    Friend WithEvents chkSendMeAnEmailOnError_Envelope As Janus.Windows.EditControls.UICheckBox
    Friend WithEvents chkIncludeSignature_Envelope As Janus.Windows.EditControls.UICheckBox
    Friend WithEvents CccFileAttachmentPicker2 As CCCFileAttachmentPicker
End Class
