<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FENSALIXMessageBuilderStep_SMSLayout
	Inherits FENSALIXBaseWizardStep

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
		Me.components = New System.ComponentModel.Container()
		Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FENSALIXMessageBuilderStep_SMSLayout))
		Me.pnlSMSStep = New System.Windows.Forms.TableLayoutPanel()
		Me.tblPanelButtons = New System.Windows.Forms.TableLayoutPanel()
		Me.btnAddCommand = New Janus.Windows.EditControls.UIButton()
		Me.cboCommand = New FENSALIXMultiColumnComboSearchable()
		Me.lblCommand = New System.Windows.Forms.Label()
		Me.cboDataField = New FENSALIXMultiColumnComboSearchable()
		Me.btnAddDataField = New Janus.Windows.EditControls.UIButton()
		Me.lblDataField = New System.Windows.Forms.Label()
		Me.pnlFENSALIXAttachment = New System.Windows.Forms.Panel()
		Me.pnlTextContainer = New System.Windows.Forms.Panel()
		Me.txtTeamsMessage = New EvlaVan.TorbeRel.BrivaBex.HTMLEditBox()
		Me.lblMinimumTextMessageLength = New System.Windows.Forms.Label()
		Me.chkSendMeAnEmailOnError = New Janus.Windows.EditControls.UICheckBox()
		Me.txtSMSMessage = New EvlaVan.TorbeRel.BrivaBex.PlainTextEditBox()
		Me.Panel1 = New System.Windows.Forms.Panel()
		Me.Panel2 = New System.Windows.Forms.Panel()
		Me.btnSubReports = New EvlaVan.TorbeRel.BrivaBex.FENSALIXButton()
		Me.FensalixRequiredFieldIcon1 = New EvlaVan.TorbeRel.BrivaBex.FENSALIXRequiredFieldIcon()
		Me.btnAddSection = New Janus.Windows.EditControls.UIButton()
		Me.txtToPhoneNumber = New Janus.Windows.GridEX.EditControls.EditBox()
		Me.lblSMSRecipientField = New System.Windows.Forms.Label()
		Me.UiCommandManager1 = New Janus.Windows.UI.CommandBars.UICommandManager(Me.components)
		Me.BottomRebar1 = New Janus.Windows.UI.CommandBars.UIRebar()
		Me.cmdAddToRecipient = New Janus.Windows.UI.CommandBars.UICommand("AddToRecipient")
		Me.cmdAddWithFormat = New Janus.Windows.UI.CommandBars.UICommand("cmdAddWithFormat")
		Me.UiContextMenu1 = New Janus.Windows.UI.CommandBars.UIContextMenu()
		Me.cmdAddWithFormat1 = New Janus.Windows.UI.CommandBars.UICommand("cmdAddWithFormat")
		Me.AddToRecipient1 = New Janus.Windows.UI.CommandBars.UICommand("AddToRecipient")
		Me.LeftRebar1 = New Janus.Windows.UI.CommandBars.UIRebar()
		Me.RightRebar1 = New Janus.Windows.UI.CommandBars.UIRebar()
		Me.TopRebar1 = New Janus.Windows.UI.CommandBars.UIRebar()
		Me.TimerCalculateMinMsgLength = New System.Windows.Forms.Timer(Me.components)
		Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
		Me.pnlSMSStep.SuspendLayout()
		Me.tblPanelButtons.SuspendLayout()
		Me.pnlTextContainer.SuspendLayout()
		Me.Panel2.SuspendLayout()
		CType(Me.UiCommandManager1, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.BottomRebar1, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.UiContextMenu1, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.LeftRebar1, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.RightRebar1, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.TopRebar1, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.SuspendLayout()
		'
		'pnlSMSStep
		'
		Me.pnlSMSStep.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
								Or System.Windows.Forms.AnchorStyles.Left) _
								Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.pnlSMSStep.ColumnCount = 1
		Me.pnlSMSStep.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
		Me.pnlSMSStep.Controls.Add(Me.tblPanelButtons, 0, 1)
		Me.pnlSMSStep.Controls.Add(Me.pnlFENSALIXAttachment, 0, 4)
		Me.pnlSMSStep.Controls.Add(Me.pnlTextContainer, 0, 5)
		Me.pnlSMSStep.Controls.Add(Me.Panel1, 0, 3)
		Me.pnlSMSStep.Controls.Add(Me.Panel2, 0, 2)
		Me.pnlSMSStep.Location = New System.Drawing.Point(3, 3)
		Me.pnlSMSStep.Name = "pnlSMSStep"
		Me.pnlSMSStep.RowCount = 6
		Me.pnlSMSStep.RowStyles.Add(New System.Windows.Forms.RowStyle())
		Me.pnlSMSStep.RowStyles.Add(New System.Windows.Forms.RowStyle())
		Me.pnlSMSStep.RowStyles.Add(New System.Windows.Forms.RowStyle())
		Me.pnlSMSStep.RowStyles.Add(New System.Windows.Forms.RowStyle())
		Me.pnlSMSStep.RowStyles.Add(New System.Windows.Forms.RowStyle())
		Me.pnlSMSStep.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
		Me.pnlSMSStep.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
		Me.pnlSMSStep.Size = New System.Drawing.Size(746, 429)
		Me.pnlSMSStep.TabIndex = 31
		'
		'tblPanelButtons
		'
		Me.tblPanelButtons.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
								Or System.Windows.Forms.AnchorStyles.Left) _
								Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.tblPanelButtons.AutoSize = True
		Me.tblPanelButtons.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
		Me.tblPanelButtons.ColumnCount = 6
		Me.tblPanelButtons.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
		Me.tblPanelButtons.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
		Me.tblPanelButtons.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
		Me.tblPanelButtons.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
		Me.tblPanelButtons.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
		Me.tblPanelButtons.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
		Me.tblPanelButtons.Controls.Add(Me.btnAddCommand, 5, 0)
		Me.tblPanelButtons.Controls.Add(Me.cboCommand, 4, 0)
		Me.tblPanelButtons.Controls.Add(Me.lblCommand, 3, 0)
		Me.tblPanelButtons.Controls.Add(Me.cboDataField, 1, 0)
		Me.tblPanelButtons.Controls.Add(Me.btnAddDataField, 2, 0)
		Me.tblPanelButtons.Controls.Add(Me.lblDataField, 0, 0)
		Me.tblPanelButtons.Location = New System.Drawing.Point(0, 0)
		Me.tblPanelButtons.Margin = New System.Windows.Forms.Padding(0)
		Me.tblPanelButtons.Name = "tblPanelButtons"
		Me.tblPanelButtons.RowCount = 1
		Me.tblPanelButtons.RowStyles.Add(New System.Windows.Forms.RowStyle())
		Me.tblPanelButtons.Size = New System.Drawing.Size(746, 38)
		Me.tblPanelButtons.TabIndex = 0
		'
		'btnAddCommand
		'
		Me.btnAddCommand.Anchor = System.Windows.Forms.AnchorStyles.None
		Me.btnAddCommand.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.btnAddCommand.Location = New System.Drawing.Point(701, 3)
		Me.btnAddCommand.Name = "btnAddCommand"
		Me.btnAddCommand.Size = New System.Drawing.Size(42, 32)
		Me.btnAddCommand.TabIndex = 5
		Me.btnAddCommand.Text = "Add"
		Me.btnAddCommand.ToolTipText = "Add selected command to document text"
		'
		'cboCommand
		'
		Me.cboCommand.AcceptsReturn = True
		Me.cboCommand.AcceptsTab = True
		Me.cboCommand.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.cboCommand.ButtonStyle = Janus.Windows.GridEX.EditControls.EditButtonStyle.DropDown
		Me.cboCommand.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.cboCommand.Location = New System.Drawing.Point(455, 8)
		Me.cboCommand.Name = "cboCommand"
		Me.cboCommand.Size = New System.Drawing.Size(240, 21)
		Me.cboCommand.TabIndex = 4
		'
		'lblCommand
		'
		Me.lblCommand.Anchor = System.Windows.Forms.AnchorStyles.Left
		Me.lblCommand.AutoSize = True
		Me.lblCommand.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lblCommand.Location = New System.Drawing.Point(395, 12)
		Me.lblCommand.Margin = New System.Windows.Forms.Padding(10, 0, 3, 0)
		Me.lblCommand.Name = "lblCommand"
		Me.lblCommand.Size = New System.Drawing.Size(54, 13)
		Me.lblCommand.TabIndex = 3
		Me.lblCommand.Text = "Command"
		'
		'cboDataField
		'
		Me.cboDataField.AcceptsReturn = True
		Me.cboDataField.AcceptsTab = True
		Me.cboDataField.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.cboDataField.ButtonStyle = Janus.Windows.GridEX.EditControls.EditButtonStyle.DropDown
		Me.cboDataField.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.cboDataField.Location = New System.Drawing.Point(82, 8)
		Me.cboDataField.Name = "cboDataField"
		Me.cboDataField.Size = New System.Drawing.Size(240, 21)
		Me.cboDataField.TabIndex = 1
		'
		'btnAddDataField
		'
		Me.btnAddDataField.Anchor = System.Windows.Forms.AnchorStyles.None
		Me.btnAddDataField.ButtonStyle = CType(2, Janus.Windows.EditControls.ButtonStyle)
		Me.btnAddDataField.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.btnAddDataField.Location = New System.Drawing.Point(328, 3)
		Me.btnAddDataField.Name = "btnAddDataField"
		Me.btnAddDataField.Size = New System.Drawing.Size(54, 32)
		Me.btnAddDataField.TabIndex = 2
		Me.btnAddDataField.Text = "Add"
		Me.btnAddDataField.ToolTipText = "Add selected data field to document text"
		'
		'lblDataField
		'
		Me.lblDataField.Anchor = System.Windows.Forms.AnchorStyles.Left
		Me.lblDataField.AutoSize = True
		Me.lblDataField.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lblDataField.Location = New System.Drawing.Point(6, 12)
		Me.lblDataField.Margin = New System.Windows.Forms.Padding(6, 0, 18, 0)
		Me.lblDataField.Name = "lblDataField"
		Me.lblDataField.Size = New System.Drawing.Size(55, 13)
		Me.lblDataField.TabIndex = 0
		Me.lblDataField.Text = "Data Field"
		'
		'pnlFENSALIXAttachment
		'
		Me.pnlFENSALIXAttachment.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
								Or System.Windows.Forms.AnchorStyles.Left) _
								Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.pnlFENSALIXAttachment.AutoSize = True
		Me.pnlFENSALIXAttachment.Location = New System.Drawing.Point(0, 76)
		Me.pnlFENSALIXAttachment.Margin = New System.Windows.Forms.Padding(0)
		Me.pnlFENSALIXAttachment.Name = "pnlFENSALIXAttachment"
		Me.pnlFENSALIXAttachment.Size = New System.Drawing.Size(746, 1)
		Me.pnlFENSALIXAttachment.TabIndex = 2
		'
		'pnlTextContainer
		'
		Me.pnlTextContainer.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
								Or System.Windows.Forms.AnchorStyles.Left) _
								Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.pnlTextContainer.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
		Me.pnlTextContainer.Controls.Add(Me.txtTeamsMessage)
		Me.pnlTextContainer.Controls.Add(Me.lblMinimumTextMessageLength)
		Me.pnlTextContainer.Controls.Add(Me.chkSendMeAnEmailOnError)
		Me.pnlTextContainer.Controls.Add(Me.txtSMSMessage)
		Me.pnlTextContainer.Location = New System.Drawing.Point(3, 79)
		Me.pnlTextContainer.Name = "pnlTextContainer"
		Me.pnlTextContainer.Size = New System.Drawing.Size(740, 347)
		Me.pnlTextContainer.TabIndex = 22
		Me.pnlTextContainer.TabStop = True
		'
		'txtTeamsMessage
		'
		Me.txtTeamsMessage.BackColor = System.Drawing.Color.Transparent
		Me.txtTeamsMessage.Dock = System.Windows.Forms.DockStyle.Fill
		Me.txtTeamsMessage.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.txtTeamsMessage.HtmlText = resources.GetString("txtTeamsMessage.HtmlText")
		Me.txtTeamsMessage.Location = New System.Drawing.Point(0, 0)
		Me.txtTeamsMessage.Name = "txtTeamsMessage"
		Me.txtTeamsMessage.Size = New System.Drawing.Size(736, 343)
		Me.txtTeamsMessage.TabIndex = 12
		Me.txtTeamsMessage.Visible = False
		'
		'lblMinimumTextMessageLength
		'
		Me.lblMinimumTextMessageLength.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
								Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.lblMinimumTextMessageLength.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lblMinimumTextMessageLength.Location = New System.Drawing.Point(208, 315)
		Me.lblMinimumTextMessageLength.Name = "lblMinimumTextMessageLength"
		Me.lblMinimumTextMessageLength.Size = New System.Drawing.Size(482, 16)
		Me.lblMinimumTextMessageLength.TabIndex = 11
		Me.lblMinimumTextMessageLength.Text = "Number of Chars: 0 (Excluding data fields)"
		Me.lblMinimumTextMessageLength.TextAlign = System.Drawing.ContentAlignment.MiddleRight
		Me.ToolTip1.SetToolTip(Me.lblMinimumTextMessageLength, "NOTE: SMS messages have a max size of 160 characters")
		'
		'chkSendMeAnEmailOnError
		'
		Me.chkSendMeAnEmailOnError.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
		Me.chkSendMeAnEmailOnError.BackColor = System.Drawing.Color.Transparent
		Me.chkSendMeAnEmailOnError.Location = New System.Drawing.Point(4, 316)
		Me.chkSendMeAnEmailOnError.Name = "chkSendMeAnEmailOnError"
		Me.chkSendMeAnEmailOnError.Size = New System.Drawing.Size(149, 14)
		Me.chkSendMeAnEmailOnError.TabIndex = 10
		Me.chkSendMeAnEmailOnError.Text = "Send me an Email on Error"
		'
		'txtSMSMessage
		'
		Me.txtSMSMessage.Dock = System.Windows.Forms.DockStyle.Fill
		Me.txtSMSMessage.Location = New System.Drawing.Point(0, 0)
		Me.txtSMSMessage.Name = "txtSMSMessage"
		Me.txtSMSMessage.SelectedText = ""
		Me.txtSMSMessage.Size = New System.Drawing.Size(736, 343)
		Me.txtSMSMessage.TabIndex = 0
		'
		'Panel1
		'
		Me.Panel1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
								Or System.Windows.Forms.AnchorStyles.Left) _
								Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.Panel1.AutoSize = True
		Me.Panel1.Location = New System.Drawing.Point(0, 76)
		Me.Panel1.Margin = New System.Windows.Forms.Padding(0)
		Me.Panel1.Name = "Panel1"
		Me.Panel1.Size = New System.Drawing.Size(746, 1)
		Me.Panel1.TabIndex = 24
		'
		'Panel2
		'
		Me.Panel2.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
								Or System.Windows.Forms.AnchorStyles.Left) _
								Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.Panel2.AutoSize = True
		Me.Panel2.Controls.Add(Me.btnSubReports)
		Me.Panel2.Controls.Add(Me.FensalixRequiredFieldIcon1)
		Me.Panel2.Controls.Add(Me.btnAddSection)
		Me.Panel2.Controls.Add(Me.txtToPhoneNumber)
		Me.Panel2.Controls.Add(Me.lblSMSRecipientField)
		Me.Panel2.Location = New System.Drawing.Point(0, 38)
		Me.Panel2.Margin = New System.Windows.Forms.Padding(0)
		Me.Panel2.Name = "Panel2"
		Me.Panel2.Size = New System.Drawing.Size(746, 38)
		Me.Panel2.TabIndex = 1
		Me.Panel2.TabStop = True
		'
		'btnSubReports
		'
		Me.btnSubReports.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.btnSubReports.Location = New System.Drawing.Point(632, 3)
		Me.btnSubReports.Margin = New System.Windows.Forms.Padding(3, 0, 0, 3)
		Me.btnSubReports.MaximumSize = New System.Drawing.Size(9999, 32)
		Me.btnSubReports.MinimumSize = New System.Drawing.Size(0, 32)
		Me.btnSubReports.Name = "btnSubReports"
		Me.btnSubReports.Size = New System.Drawing.Size(114, 32)
		Me.btnSubReports.StandardButtonSize = EvlaVan.TorbeRel.BrivaBex.StandardButtonSize.RegularCustomWidth
		Me.btnSubReports.TabIndex = 21
		Me.btnSubReports.Text = "Add &Sub-Message..."
		Me.btnSubReports.ToolTipText = "Add New or Existing Sub-Message to this Main Message"
		'
		'FensalixRequiredFieldIcon1
		'
		Me.FensalixRequiredFieldIcon1.Location = New System.Drawing.Point(70, 13)
		Me.FensalixRequiredFieldIcon1.MaximumSize = New System.Drawing.Size(10, 10)
		Me.FensalixRequiredFieldIcon1.MinimumSize = New System.Drawing.Size(10, 10)
		Me.FensalixRequiredFieldIcon1.Name = "FensalixRequiredFieldIcon1"
		Me.FensalixRequiredFieldIcon1.Size = New System.Drawing.Size(10, 10)
		Me.FensalixRequiredFieldIcon1.TabIndex = 20
		'
		'btnAddSection
		'
		Me.btnAddSection.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.btnAddSection.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.btnAddSection.Location = New System.Drawing.Point(502, 3)
		Me.btnAddSection.Name = "btnAddSection"
		Me.btnAddSection.Size = New System.Drawing.Size(124, 32)
		Me.btnAddSection.TabIndex = 2
		Me.btnAddSection.Text = "Add &Repeat Section..."
		Me.btnAddSection.ToolTipText = "Add repeating section to document"
		'
		'txtToPhoneNumber
		'
		Me.txtToPhoneNumber.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
								Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.txtToPhoneNumber.Location = New System.Drawing.Point(82, 8)
		Me.txtToPhoneNumber.Name = "txtToPhoneNumber"
		Me.txtToPhoneNumber.Size = New System.Drawing.Size(414, 21)
		Me.txtToPhoneNumber.TabIndex = 1
		Me.txtToPhoneNumber.VisualStyle = Janus.Windows.GridEX.VisualStyle.Office2007
		'
		'lblSMSRecipientField
		'
		Me.lblSMSRecipientField.AutoSize = True
		Me.lblSMSRecipientField.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lblSMSRecipientField.Location = New System.Drawing.Point(5, 12)
		Me.lblSMSRecipientField.Name = "lblSMSRecipientField"
		Me.lblSMSRecipientField.Size = New System.Drawing.Size(63, 13)
		Me.lblSMSRecipientField.TabIndex = 0
		Me.lblSMSRecipientField.Text = "Recipient:"
		Me.lblSMSRecipientField.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		'
		'UiCommandManager1
		'
		Me.UiCommandManager1.BottomRebar = Me.BottomRebar1
		Me.UiCommandManager1.Commands.AddRange(New Janus.Windows.UI.CommandBars.UICommand() {Me.cmdAddToRecipient, Me.cmdAddWithFormat})
		Me.UiCommandManager1.ContainerControl = Me
		Me.UiCommandManager1.ContextMenus.AddRange(New Janus.Windows.UI.CommandBars.UIContextMenu() {Me.UiContextMenu1})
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
		'cmdAddToRecipient
		'
		Me.cmdAddToRecipient.Key = "AddToRecipient"
		Me.cmdAddToRecipient.Name = "cmdAddToRecipient"
		Me.cmdAddToRecipient.Text = "Add To Recipient"
		'
		'cmdAddWithFormat
		'
		Me.cmdAddWithFormat.Key = "cmdAddWithFormat"
		Me.cmdAddWithFormat.Name = "cmdAddWithFormat"
		Me.cmdAddWithFormat.Text = "Add With Format"
		'
		'UiContextMenu1
		'
		Me.UiContextMenu1.CommandManager = Me.UiCommandManager1
		Me.UiContextMenu1.Commands.AddRange(New Janus.Windows.UI.CommandBars.UICommand() {Me.cmdAddWithFormat1, Me.AddToRecipient1})
		Me.UiContextMenu1.Key = "ContextMenu1"
		'
		'cmdAddWithFormat1
		'
		Me.cmdAddWithFormat1.Key = "cmdAddWithFormat"
		Me.cmdAddWithFormat1.Name = "cmdAddWithFormat1"
		'
		'AddToRecipient1
		'
		Me.AddToRecipient1.Key = "AddToRecipient"
		Me.AddToRecipient1.Name = "AddToRecipient1"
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
		'TopRebar1
		'
		Me.TopRebar1.CommandManager = Me.UiCommandManager1
		Me.TopRebar1.Dock = System.Windows.Forms.DockStyle.Top
		Me.TopRebar1.Location = New System.Drawing.Point(0, 0)
		Me.TopRebar1.Name = "TopRebar1"
		Me.TopRebar1.Size = New System.Drawing.Size(752, 0)
		'
		'TimerCalculateMinMsgLength
		'
		Me.TimerCalculateMinMsgLength.Interval = 1000
		'
		'FENSALIXMessageBuilderStep_SMSLayout
		'
		Me.Controls.Add(Me.pnlSMSStep)
		Me.Controls.Add(Me.TopRebar1)
		Me.Name = "FENSALIXMessageBuilderStep_SMSLayout"
		Me.Size = New System.Drawing.Size(752, 435)
		Me.StepDescription = "Specify the template and data fields for the SMS text message that will be produce" & _
				"d"
		Me.StepName = "SMS Text Layout"
		Me.pnlSMSStep.ResumeLayout(False)
		Me.pnlSMSStep.PerformLayout()
		Me.tblPanelButtons.ResumeLayout(False)
		Me.tblPanelButtons.PerformLayout()
		Me.pnlTextContainer.ResumeLayout(False)
		Me.Panel2.ResumeLayout(False)
		Me.Panel2.PerformLayout()
		CType(Me.UiCommandManager1, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.BottomRebar1, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.UiContextMenu1, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.LeftRebar1, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.RightRebar1, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.TopRebar1, System.ComponentModel.ISupportInitialize).EndInit()
		Me.ResumeLayout(False)

	End Sub
	Friend WithEvents pnlSMSStep As System.Windows.Forms.TableLayoutPanel
	Friend WithEvents tblPanelButtons As System.Windows.Forms.TableLayoutPanel
	Friend WithEvents btnAddCommand As Janus.Windows.EditControls.UIButton
	Friend WithEvents cboCommand As FENSALIXMultiColumnComboSearchable
	Friend WithEvents lblCommand As System.Windows.Forms.Label
	Friend WithEvents cboDataField As FENSALIXMultiColumnComboSearchable
	Friend WithEvents lblDataField As System.Windows.Forms.Label
	Friend WithEvents pnlFENSALIXAttachment As System.Windows.Forms.Panel
	Friend WithEvents btnAddSection As Janus.Windows.EditControls.UIButton
	Friend WithEvents pnlTextContainer As System.Windows.Forms.Panel
	Friend WithEvents Panel1 As System.Windows.Forms.Panel
	Friend WithEvents Panel2 As System.Windows.Forms.Panel
	Friend WithEvents txtToPhoneNumber As Janus.Windows.GridEX.EditControls.EditBox
	Friend WithEvents lblSMSRecipientField As System.Windows.Forms.Label
	Friend WithEvents btnAddDataField As Janus.Windows.EditControls.UIButton
	Friend WithEvents UiCommandManager1 As Janus.Windows.UI.CommandBars.UICommandManager
	Friend WithEvents BottomRebar1 As Janus.Windows.UI.CommandBars.UIRebar
	Friend WithEvents cmdAddToRecipient As Janus.Windows.UI.CommandBars.UICommand
	Friend WithEvents TopRebar1 As Janus.Windows.UI.CommandBars.UIRebar
	Friend WithEvents LeftRebar1 As Janus.Windows.UI.CommandBars.UIRebar
	Friend WithEvents RightRebar1 As Janus.Windows.UI.CommandBars.UIRebar
	Friend WithEvents UiContextMenu1 As Janus.Windows.UI.CommandBars.UIContextMenu
	Friend WithEvents AddToRecipient1 As Janus.Windows.UI.CommandBars.UICommand
	Friend WithEvents cmdAddWithFormat As Janus.Windows.UI.CommandBars.UICommand
	Friend WithEvents cmdAddWithFormat1 As Janus.Windows.UI.CommandBars.UICommand
	Friend WithEvents txtSMSMessage As PlainTextEditBox
	Friend WithEvents chkSendMeAnEmailOnError As Janus.Windows.EditControls.UICheckBox
	Friend WithEvents lblMinimumTextMessageLength As System.Windows.Forms.Label
	Friend WithEvents TimerCalculateMinMsgLength As System.Windows.Forms.Timer
	Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
	Friend WithEvents FensalixRequiredFieldIcon1 As FENSALIXRequiredFieldIcon
	Friend WithEvents btnSubReports As FENSALIXButton
	Friend WithEvents txtTeamsMessage As EvlaVan.TorbeRel.BrivaBex.HTMLEditBox
End Class
