<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FENSALIXNewAttachmentForm
#Region "Windows Form Designer generated code "
	<System.Diagnostics.DebuggerNonUserCode()> Protected Overrides Sub Dispose(ByVal disposing As Boolean)
		Try
			If disposing Then
				If Not components Is Nothing Then
					components.Dispose()
				End If
			End If
		Finally
			MyBase.Dispose(disposing)
		End Try
	End Sub
	'Required by the Windows Form Designer
	Private components As System.ComponentModel.IContainer
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FENSALIXNewAttachmentForm))
        Me.btnBrowse = New Janus.Windows.EditControls.UIButton()
        Me.btnOK = New Janus.Windows.EditControls.UIButton()
        Me.btnCancel = New Janus.Windows.EditControls.UIButton()
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog()
        Me.lblCaption = New System.Windows.Forms.Label()
        Me.grdFiles = New EvlaVan.TorbeRel.BrivaBex.FENSALIXWinDataGrid()
        Me.chkAddAsLinked = New EvlaVan.TorbeRel.BrivaBex.FENSALIXCheckBox()
        Me.lblAddTo = New System.Windows.Forms.Label()
        Me.cboAddTo = New EvlaVan.TorbeRel.BrivaBex.FENSALIXComboBox()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.pnlMain = New System.Windows.Forms.Panel()
        Me.grpShow = New System.Windows.Forms.GroupBox()
        Me.FensalixTooltipAWS = New EvlaVan.TorbeRel.BrivaBex.FENSALIXTooltip()
        Me.FensalixTooltipLinkOnly = New EvlaVan.TorbeRel.BrivaBex.FENSALIXTooltip()
        Me.FensalixTooltipDatabase = New EvlaVan.TorbeRel.BrivaBex.FENSALIXTooltip()
        Me.optLinkOnly = New EvlaVan.TorbeRel.BrivaBex.FENSALIXRadioButton()
        Me.optAWSBucket = New EvlaVan.TorbeRel.BrivaBex.FENSALIXRadioButton()
        Me.optDatabase = New EvlaVan.TorbeRel.BrivaBex.FENSALIXRadioButton()
        Me.optDocLib = New EvlaVan.TorbeRel.BrivaBex.FENSALIXRadioButton()
        Me.optLocal = New EvlaVan.TorbeRel.BrivaBex.FENSALIXRadioButton()
        Me.optFromClipBoard = New EvlaVan.TorbeRel.BrivaBex.FENSALIXRadioButton()
        Me.txtLocalFilename = New EvlaVan.TorbeRel.BrivaBex.FENSALIXEditBox()
        Me.pnlAddTo = New System.Windows.Forms.Panel()
        Me.pnlCategories = New System.Windows.Forms.Panel()
        Me.lblCategories = New System.Windows.Forms.Label()
        Me.txtCategories = New EvlaVan.TorbeRel.BrivaBex.FENSALIXCategoryPicker()
        Me.pnlNotesAndIsConfidential = New System.Windows.Forms.Panel()
        Me.chkIsConfidential = New EvlaVan.TorbeRel.BrivaBex.FENSALIXCheckBox()
        Me.txtNotes = New EvlaVan.TorbeRel.BrivaBex.FENSALIXEditBox()
        Me.lblNotes = New System.Windows.Forms.Label()
        Me.pnlCaption = New System.Windows.Forms.Panel()
        Me.txtCaption = New EvlaVan.TorbeRel.BrivaBex.FENSALIXEditBox()
        Me.pnlFileTypeReadOnly = New System.Windows.Forms.Panel()
        Me.btnOpenFile = New EvlaVan.TorbeRel.BrivaBex.FENSALIXButton()
        Me.grpShowReadOnly = New System.Windows.Forms.GroupBox()
        Me.FensalixTooltipAWSReadOnly = New EvlaVan.TorbeRel.BrivaBex.FENSALIXTooltip()
        Me.FensalixTooltipLinkOnlyReadOnly = New EvlaVan.TorbeRel.BrivaBex.FENSALIXTooltip()
        Me.FensalixTooltipDatabaseReadOnly = New EvlaVan.TorbeRel.BrivaBex.FENSALIXTooltip()
        Me.optLinkOnlyReadOnly = New EvlaVan.TorbeRel.BrivaBex.FENSALIXRadioButton()
        Me.optAWSBucketReadOnly = New EvlaVan.TorbeRel.BrivaBex.FENSALIXRadioButton()
        Me.optDatabaseReadOnly = New EvlaVan.TorbeRel.BrivaBex.FENSALIXRadioButton()
        Me.tabMain = New EvlaVan.TorbeRel.BrivaBex.FENSALIXTab()
        Me.pagDetails = New Janus.Windows.UI.Tab.UITabPage()
        Me.pagPermissions = New Janus.Windows.UI.Tab.UITabPage()
        Me.FensalixTooltip2 = New EvlaVan.TorbeRel.BrivaBex.FENSALIXTooltip()
        Me.grdObjectGroups = New EvlaVan.TorbeRel.BrivaBex.FENSALIXWinDataGrid()
        Me.lblAuditDetails = New System.Windows.Forms.Label()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.pnlMain.SuspendLayout()
        Me.grpShow.SuspendLayout()
        Me.pnlAddTo.SuspendLayout()
        Me.pnlCategories.SuspendLayout()
        Me.pnlNotesAndIsConfidential.SuspendLayout()
        Me.pnlCaption.SuspendLayout()
        Me.pnlFileTypeReadOnly.SuspendLayout()
        Me.grpShowReadOnly.SuspendLayout()
        CType(Me.tabMain, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabMain.SuspendLayout()
        Me.pagDetails.SuspendLayout()
        Me.pagPermissions.SuspendLayout()
        Me.SuspendLayout()
        '
        'btnBrowse
        '
        Me.btnBrowse.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnBrowse.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnBrowse.Location = New System.Drawing.Point(650, 93)
        Me.btnBrowse.Name = "btnBrowse"
        Me.btnBrowse.Size = New System.Drawing.Size(24, 22)
        Me.btnBrowse.TabIndex = 5
        Me.btnBrowse.Text = "..."
        Me.btnBrowse.ToolTipText = "Maintain Lookup Data"
        '
        'btnOK
        '
        Me.btnOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnOK.Location = New System.Drawing.Point(504, 566)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(96, 32)
        Me.btnOK.TabIndex = 11
        Me.btnOK.Text = "OK"
        Me.btnOK.ToolTipText = "Add the attachment"
        '
        'btnCancel
        '
        Me.btnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Location = New System.Drawing.Point(606, 566)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(96, 32)
        Me.btnCancel.TabIndex = 12
        Me.btnCancel.Text = "Cancel"
        Me.btnCancel.ToolTipText = "Cancel and don't add attachment"
        '
        'OpenFileDialog1
        '
        Me.OpenFileDialog1.Filter = "All Files|*.*"
        Me.OpenFileDialog1.Multiselect = True
        Me.OpenFileDialog1.Title = "Select File to Add as Attachment"
        '
        'lblCaption
        '
        Me.lblCaption.AutoSize = True
        Me.lblCaption.Location = New System.Drawing.Point(3, 9)
        Me.lblCaption.Name = "lblCaption"
        Me.lblCaption.Size = New System.Drawing.Size(48, 13)
        Me.lblCaption.TabIndex = 9
        Me.lblCaption.Text = "Caption:"
        '
        'grdFiles
        '
        Me.grdFiles.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grdFiles.BackColor = System.Drawing.Color.Transparent
        Me.grdFiles.BulkUpdatesCommand.IsVisible = False
        Me.grdFiles.DeleteCommand.IsVisible = False
        Me.grdFiles.DisplayDataSourceOptionsCommand.IsVisible = False
        Me.grdFiles.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grdFiles.Location = New System.Drawing.Point(6, 145)
        Me.grdFiles.Name = "grdFiles"
        Me.grdFiles.NewRecordCommand.IsVisible = False
        Me.grdFiles.ShowButtonsPanel = False
        Me.grdFiles.Size = New System.Drawing.Size(668, 88)
        Me.grdFiles.SizeColumnstoFitGrid = True
        Me.grdFiles.TabIndex = 8
        Me.grdFiles.ViewDetailsCommand.IsVisible = False
        Me.grdFiles.ViewSettingsCommand.AllowChangeColumns = False
        Me.grdFiles.ViewSettingsCommand.AllowFiltering = False
        Me.grdFiles.ViewSettingsCommand.AllowSavingLoadingViews = False
        Me.grdFiles.ViewSettingsCommand.AllowSettingsRestoreDefault = False
        Me.grdFiles.ViewSettingsCommand.AllowSorting = False
        Me.grdFiles.ViewSettingsCommand.IsVisible = False
        '
        'chkAddAsLinked
        '
        Me.chkAddAsLinked.Location = New System.Drawing.Point(40, 74)
        Me.chkAddAsLinked.Name = "chkAddAsLinked"
        Me.chkAddAsLinked.Size = New System.Drawing.Size(150, 18)
        Me.chkAddAsLinked.TabIndex = 6
        Me.chkAddAsLinked.Text = "Add As Linked File"
        '
        'lblAddTo
        '
        Me.lblAddTo.AutoSize = True
        Me.lblAddTo.Location = New System.Drawing.Point(3, 4)
        Me.lblAddTo.Name = "lblAddTo"
        Me.lblAddTo.Size = New System.Drawing.Size(45, 13)
        Me.lblAddTo.TabIndex = 0
        Me.lblAddTo.Text = "Add To:"
        '
        'cboAddTo
        '
        Me.cboAddTo.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cboAddTo.ComboStyle = Janus.Windows.EditControls.ComboStyle.DropDownList
        Me.cboAddTo.Location = New System.Drawing.Point(68, 0)
        Me.cboAddTo.Name = "cboAddTo"
        Me.cboAddTo.Size = New System.Drawing.Size(606, 21)
        Me.cboAddTo.TabIndex = 1
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TableLayoutPanel1.ColumnCount = 1
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.pnlMain, 0, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.pnlAddTo, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.pnlCategories, 0, 4)
        Me.TableLayoutPanel1.Controls.Add(Me.pnlNotesAndIsConfidential, 0, 5)
        Me.TableLayoutPanel1.Controls.Add(Me.pnlCaption, 0, 3)
        Me.TableLayoutPanel1.Controls.Add(Me.pnlFileTypeReadOnly, 0, 1)
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(6, 6)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 6
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(683, 527)
        Me.TableLayoutPanel1.TabIndex = 13
        '
        'pnlMain
        '
        Me.pnlMain.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pnlMain.Controls.Add(Me.grpShow)
        Me.pnlMain.Controls.Add(Me.optDocLib)
        Me.pnlMain.Controls.Add(Me.optLocal)
        Me.pnlMain.Controls.Add(Me.optFromClipBoard)
        Me.pnlMain.Controls.Add(Me.txtLocalFilename)
        Me.pnlMain.Controls.Add(Me.grdFiles)
        Me.pnlMain.Controls.Add(Me.chkAddAsLinked)
        Me.pnlMain.Controls.Add(Me.btnBrowse)
        Me.pnlMain.Location = New System.Drawing.Point(3, 83)
        Me.pnlMain.Name = "pnlMain"
        Me.pnlMain.Size = New System.Drawing.Size(677, 236)
        Me.pnlMain.TabIndex = 1
        '
        'grpShow
        '
        Me.grpShow.Controls.Add(Me.FensalixTooltipAWS)
        Me.grpShow.Controls.Add(Me.FensalixTooltipLinkOnly)
        Me.grpShow.Controls.Add(Me.FensalixTooltipDatabase)
        Me.grpShow.Controls.Add(Me.optLinkOnly)
        Me.grpShow.Controls.Add(Me.optAWSBucket)
        Me.grpShow.Controls.Add(Me.optDatabase)
        Me.grpShow.Location = New System.Drawing.Point(40, 48)
        Me.grpShow.Name = "grpShow"
        Me.grpShow.Size = New System.Drawing.Size(338, 41)
        Me.grpShow.TabIndex = 15
        Me.grpShow.TabStop = False
        Me.grpShow.Text = "File Type"
        '
        'FensalixTooltipAWS
        '
        Me.FensalixTooltipAWS.BackColor = System.Drawing.Color.Transparent
        Me.FensalixTooltipAWS.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.FensalixTooltipAWS.HelpTopicURL = "f9bb40e2-baed-4e70-afcf-16c6310754a8"
        Me.FensalixTooltipAWS.Location = New System.Drawing.Point(297, 18)
        Me.FensalixTooltipAWS.MaximumSize = New System.Drawing.Size(18, 18)
        Me.FensalixTooltipAWS.MinimumSize = New System.Drawing.Size(18, 18)
        Me.FensalixTooltipAWS.Name = "FensalixTooltipAWS"
        Me.FensalixTooltipAWS.Size = New System.Drawing.Size(18, 18)
        Me.FensalixTooltipAWS.TabIndex = 18
        Me.FensalixTooltipAWS.Tooltip = Nothing
        '
        'FensalixTooltipLinkOnly
        '
        Me.FensalixTooltipLinkOnly.BackColor = System.Drawing.Color.Transparent
        Me.FensalixTooltipLinkOnly.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.FensalixTooltipLinkOnly.Location = New System.Drawing.Point(180, 18)
        Me.FensalixTooltipLinkOnly.MaximumSize = New System.Drawing.Size(18, 18)
        Me.FensalixTooltipLinkOnly.MinimumSize = New System.Drawing.Size(18, 18)
        Me.FensalixTooltipLinkOnly.Name = "FensalixTooltipLinkOnly"
        Me.FensalixTooltipLinkOnly.Size = New System.Drawing.Size(18, 18)
        Me.FensalixTooltipLinkOnly.TabIndex = 17
        Me.FensalixTooltipLinkOnly.Tooltip = Nothing
        '
        'FensalixTooltipDatabase
        '
        Me.FensalixTooltipDatabase.BackColor = System.Drawing.Color.Transparent
        Me.FensalixTooltipDatabase.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.FensalixTooltipDatabase.Location = New System.Drawing.Point(83, 18)
        Me.FensalixTooltipDatabase.MaximumSize = New System.Drawing.Size(18, 18)
        Me.FensalixTooltipDatabase.MinimumSize = New System.Drawing.Size(18, 18)
        Me.FensalixTooltipDatabase.Name = "FensalixTooltipDatabase"
        Me.FensalixTooltipDatabase.Size = New System.Drawing.Size(18, 18)
        Me.FensalixTooltipDatabase.TabIndex = 16
        Me.FensalixTooltipDatabase.Tooltip = Nothing
        '
        'optLinkOnly
        '
        Me.optLinkOnly.Location = New System.Drawing.Point(111, 15)
        Me.optLinkOnly.Name = "optLinkOnly"
        Me.optLinkOnly.Size = New System.Drawing.Size(66, 23)
        Me.optLinkOnly.TabIndex = 9
        Me.optLinkOnly.Text = "Link Only"
        '
        'optAWSBucket
        '
        Me.optAWSBucket.Location = New System.Drawing.Point(213, 15)
        Me.optAWSBucket.Name = "optAWSBucket"
        Me.optAWSBucket.Size = New System.Drawing.Size(82, 23)
        Me.optAWSBucket.TabIndex = 8
        Me.optAWSBucket.Text = "AWS Bucket"
        '
        'optDatabase
        '
        Me.optDatabase.Checked = True
        Me.optDatabase.Location = New System.Drawing.Point(12, 15)
        Me.optDatabase.Name = "optDatabase"
        Me.optDatabase.Size = New System.Drawing.Size(69, 23)
        Me.optDatabase.TabIndex = 6
        Me.optDatabase.TabStop = True
        Me.optDatabase.Text = "Database"
        '
        'optDocLib
        '
        Me.optDocLib.AutoSize = True
        Me.optDocLib.Location = New System.Drawing.Point(6, 121)
        Me.optDocLib.Name = "optDocLib"
        Me.optDocLib.Size = New System.Drawing.Size(201, 18)
        Me.optDocLib.TabIndex = 14
        Me.optDocLib.Text = "Existing Saved File From File Manager"
        '
        'optLocal
        '
        Me.optLocal.AutoSize = True
        Me.optLocal.Checked = True
        Me.optLocal.Location = New System.Drawing.Point(6, 26)
        Me.optLocal.Name = "optLocal"
        Me.optLocal.Size = New System.Drawing.Size(221, 18)
        Me.optLocal.TabIndex = 13
        Me.optLocal.TabStop = True
        Me.optLocal.Text = "New File From Local Computer or Network"
        '
        'optFromClipBoard
        '
        Me.optFromClipBoard.AutoSize = True
        Me.optFromClipBoard.Location = New System.Drawing.Point(6, 6)
        Me.optFromClipBoard.Name = "optFromClipBoard"
        Me.optFromClipBoard.Size = New System.Drawing.Size(139, 18)
        Me.optFromClipBoard.TabIndex = 12
        Me.optFromClipBoard.Text = "New File From Clip Board"
        '
        'txtLocalFilename
        '
        Me.txtLocalFilename.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtLocalFilename.Location = New System.Drawing.Point(40, 94)
        Me.txtLocalFilename.Name = "txtLocalFilename"
        Me.txtLocalFilename.Size = New System.Drawing.Size(604, 21)
        Me.txtLocalFilename.TabIndex = 11
        '
        'pnlAddTo
        '
        Me.pnlAddTo.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pnlAddTo.Controls.Add(Me.lblAddTo)
        Me.pnlAddTo.Controls.Add(Me.cboAddTo)
        Me.pnlAddTo.Location = New System.Drawing.Point(3, 3)
        Me.pnlAddTo.Name = "pnlAddTo"
        Me.pnlAddTo.Size = New System.Drawing.Size(677, 24)
        Me.pnlAddTo.TabIndex = 0
        '
        'pnlCategories
        '
        Me.pnlCategories.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pnlCategories.Controls.Add(Me.lblCategories)
        Me.pnlCategories.Controls.Add(Me.txtCategories)
        Me.pnlCategories.Location = New System.Drawing.Point(3, 360)
        Me.pnlCategories.Name = "pnlCategories"
        Me.pnlCategories.Size = New System.Drawing.Size(677, 24)
        Me.pnlCategories.TabIndex = 2
        '
        'lblCategories
        '
        Me.lblCategories.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lblCategories.AutoSize = True
        Me.lblCategories.Location = New System.Drawing.Point(3, 4)
        Me.lblCategories.Name = "lblCategories"
        Me.lblCategories.Size = New System.Drawing.Size(63, 13)
        Me.lblCategories.TabIndex = 14
        Me.lblCategories.Text = "Categories:"
        '
        'txtCategories
        '
        Me.txtCategories.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtCategories.ButtonStyle = Janus.Windows.GridEX.EditControls.EditButtonStyle.Ellipsis
        Me.txtCategories.Location = New System.Drawing.Point(68, 1)
        Me.txtCategories.Name = "txtCategories"
        Me.txtCategories.Size = New System.Drawing.Size(606, 21)
        Me.txtCategories.TabIndex = 13
        '
        'pnlNotesAndIsConfidential
        '
        Me.pnlNotesAndIsConfidential.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pnlNotesAndIsConfidential.Controls.Add(Me.chkIsConfidential)
        Me.pnlNotesAndIsConfidential.Controls.Add(Me.txtNotes)
        Me.pnlNotesAndIsConfidential.Controls.Add(Me.lblNotes)
        Me.pnlNotesAndIsConfidential.Location = New System.Drawing.Point(3, 390)
        Me.pnlNotesAndIsConfidential.Name = "pnlNotesAndIsConfidential"
        Me.pnlNotesAndIsConfidential.Size = New System.Drawing.Size(677, 134)
        Me.pnlNotesAndIsConfidential.TabIndex = 3
        '
        'chkIsConfidential
        '
        Me.chkIsConfidential.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.chkIsConfidential.Location = New System.Drawing.Point(6, 115)
        Me.chkIsConfidential.Name = "chkIsConfidential"
        Me.chkIsConfidential.Size = New System.Drawing.Size(150, 18)
        Me.chkIsConfidential.TabIndex = 17
        Me.chkIsConfidential.Text = "Is Confidential"
        '
        'txtNotes
        '
        Me.txtNotes.AcceptsReturn = True
        Me.txtNotes.AcceptsTab = True
        Me.txtNotes.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtNotes.Location = New System.Drawing.Point(68, 5)
        Me.txtNotes.Multiline = True
        Me.txtNotes.Name = "txtNotes"
        Me.txtNotes.Size = New System.Drawing.Size(604, 106)
        Me.txtNotes.TabIndex = 16
        '
        'lblNotes
        '
        Me.lblNotes.AutoSize = True
        Me.lblNotes.Location = New System.Drawing.Point(3, 5)
        Me.lblNotes.Name = "lblNotes"
        Me.lblNotes.Size = New System.Drawing.Size(39, 13)
        Me.lblNotes.TabIndex = 10
        Me.lblNotes.Text = "Notes:"
        '
        'pnlCaption
        '
        Me.pnlCaption.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pnlCaption.Controls.Add(Me.txtCaption)
        Me.pnlCaption.Controls.Add(Me.lblCaption)
        Me.pnlCaption.Location = New System.Drawing.Point(3, 325)
        Me.pnlCaption.Name = "pnlCaption"
        Me.pnlCaption.Size = New System.Drawing.Size(677, 29)
        Me.pnlCaption.TabIndex = 4
        '
        'txtCaption
        '
        Me.txtCaption.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtCaption.Location = New System.Drawing.Point(68, 5)
        Me.txtCaption.Name = "txtCaption"
        Me.txtCaption.Size = New System.Drawing.Size(604, 21)
        Me.txtCaption.TabIndex = 15
        '
        'pnlFileTypeReadOnly
        '
        Me.pnlFileTypeReadOnly.Controls.Add(Me.btnOpenFile)
        Me.pnlFileTypeReadOnly.Controls.Add(Me.grpShowReadOnly)
        Me.pnlFileTypeReadOnly.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlFileTypeReadOnly.Location = New System.Drawing.Point(3, 33)
        Me.pnlFileTypeReadOnly.Name = "pnlFileTypeReadOnly"
        Me.pnlFileTypeReadOnly.Size = New System.Drawing.Size(677, 44)
        Me.pnlFileTypeReadOnly.TabIndex = 5
        '
        'btnOpenFile
        '
        Me.btnOpenFile.Location = New System.Drawing.Point(348, 10)
        Me.btnOpenFile.MaximumSize = New System.Drawing.Size(9999, 32)
        Me.btnOpenFile.MinimumSize = New System.Drawing.Size(0, 32)
        Me.btnOpenFile.Name = "btnOpenFile"
        Me.btnOpenFile.Size = New System.Drawing.Size(74, 32)
        Me.btnOpenFile.StandardButtonSize = EvlaVan.TorbeRel.BrivaBex.StandardButtonSize.RegularCustomWidth
        Me.btnOpenFile.TabIndex = 17
        Me.btnOpenFile.Text = "Open"
        Me.btnOpenFile.ToolTipText = "Get file locally (out of database or out from AWS) and then open the file for you" & _
    " to view. "
        '
        'grpShowReadOnly
        '
        Me.grpShowReadOnly.Controls.Add(Me.FensalixTooltipAWSReadOnly)
        Me.grpShowReadOnly.Controls.Add(Me.FensalixTooltipLinkOnlyReadOnly)
        Me.grpShowReadOnly.Controls.Add(Me.FensalixTooltipDatabaseReadOnly)
        Me.grpShowReadOnly.Controls.Add(Me.optLinkOnlyReadOnly)
        Me.grpShowReadOnly.Controls.Add(Me.optAWSBucketReadOnly)
        Me.grpShowReadOnly.Controls.Add(Me.optDatabaseReadOnly)
        Me.grpShowReadOnly.Location = New System.Drawing.Point(4, 2)
        Me.grpShowReadOnly.Name = "grpShowReadOnly"
        Me.grpShowReadOnly.Size = New System.Drawing.Size(338, 41)
        Me.grpShowReadOnly.TabIndex = 16
        Me.grpShowReadOnly.TabStop = False
        Me.grpShowReadOnly.Text = "File Type"
        '
        'FensalixTooltipAWSReadOnly
        '
        Me.FensalixTooltipAWSReadOnly.BackColor = System.Drawing.Color.Transparent
        Me.FensalixTooltipAWSReadOnly.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.FensalixTooltipAWSReadOnly.HelpTopicURL = "f9bb40e2-baed-4e70-afcf-16c6310754a8"
        Me.FensalixTooltipAWSReadOnly.Location = New System.Drawing.Point(297, 18)
        Me.FensalixTooltipAWSReadOnly.MaximumSize = New System.Drawing.Size(18, 18)
        Me.FensalixTooltipAWSReadOnly.MinimumSize = New System.Drawing.Size(18, 18)
        Me.FensalixTooltipAWSReadOnly.Name = "FensalixTooltipAWSReadOnly"
        Me.FensalixTooltipAWSReadOnly.Size = New System.Drawing.Size(18, 18)
        Me.FensalixTooltipAWSReadOnly.TabIndex = 18
        Me.FensalixTooltipAWSReadOnly.Tooltip = Nothing
        '
        'FensalixTooltipLinkOnlyReadOnly
        '
        Me.FensalixTooltipLinkOnlyReadOnly.BackColor = System.Drawing.Color.Transparent
        Me.FensalixTooltipLinkOnlyReadOnly.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.FensalixTooltipLinkOnlyReadOnly.Location = New System.Drawing.Point(180, 18)
        Me.FensalixTooltipLinkOnlyReadOnly.MaximumSize = New System.Drawing.Size(18, 18)
        Me.FensalixTooltipLinkOnlyReadOnly.MinimumSize = New System.Drawing.Size(18, 18)
        Me.FensalixTooltipLinkOnlyReadOnly.Name = "FensalixTooltipLinkOnlyReadOnly"
        Me.FensalixTooltipLinkOnlyReadOnly.Size = New System.Drawing.Size(18, 18)
        Me.FensalixTooltipLinkOnlyReadOnly.TabIndex = 17
        Me.FensalixTooltipLinkOnlyReadOnly.Tooltip = Nothing
        '
        'FensalixTooltipDatabaseReadOnly
        '
        Me.FensalixTooltipDatabaseReadOnly.BackColor = System.Drawing.Color.Transparent
        Me.FensalixTooltipDatabaseReadOnly.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.FensalixTooltipDatabaseReadOnly.Location = New System.Drawing.Point(83, 18)
        Me.FensalixTooltipDatabaseReadOnly.MaximumSize = New System.Drawing.Size(18, 18)
        Me.FensalixTooltipDatabaseReadOnly.MinimumSize = New System.Drawing.Size(18, 18)
        Me.FensalixTooltipDatabaseReadOnly.Name = "FensalixTooltipDatabaseReadOnly"
        Me.FensalixTooltipDatabaseReadOnly.Size = New System.Drawing.Size(18, 18)
        Me.FensalixTooltipDatabaseReadOnly.TabIndex = 16
        Me.FensalixTooltipDatabaseReadOnly.Tooltip = Nothing
        '
        'optLinkOnlyReadOnly
        '
        Me.optLinkOnlyReadOnly.Enabled = False
        Me.optLinkOnlyReadOnly.Location = New System.Drawing.Point(111, 15)
        Me.optLinkOnlyReadOnly.Name = "optLinkOnlyReadOnly"
        Me.optLinkOnlyReadOnly.Size = New System.Drawing.Size(66, 23)
        Me.optLinkOnlyReadOnly.TabIndex = 9
        Me.optLinkOnlyReadOnly.Text = "Link Only"
        '
        'optAWSBucketReadOnly
        '
        Me.optAWSBucketReadOnly.Enabled = False
        Me.optAWSBucketReadOnly.Location = New System.Drawing.Point(213, 15)
        Me.optAWSBucketReadOnly.Name = "optAWSBucketReadOnly"
        Me.optAWSBucketReadOnly.Size = New System.Drawing.Size(82, 23)
        Me.optAWSBucketReadOnly.TabIndex = 8
        Me.optAWSBucketReadOnly.Text = "AWS Bucket"
        '
        'optDatabaseReadOnly
        '
        Me.optDatabaseReadOnly.Checked = True
        Me.optDatabaseReadOnly.Enabled = False
        Me.optDatabaseReadOnly.Location = New System.Drawing.Point(12, 15)
        Me.optDatabaseReadOnly.Name = "optDatabaseReadOnly"
        Me.optDatabaseReadOnly.Size = New System.Drawing.Size(69, 23)
        Me.optDatabaseReadOnly.TabIndex = 6
        Me.optDatabaseReadOnly.TabStop = True
        Me.optDatabaseReadOnly.Text = "Database"
        '
        'tabMain
        '
        Me.tabMain.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tabMain.BackColor = System.Drawing.Color.Transparent
        Me.tabMain.Location = New System.Drawing.Point(6, 6)
        Me.tabMain.Name = "tabMain"
        Me.tabMain.Size = New System.Drawing.Size(697, 556)
        Me.tabMain.TabIndex = 14
        Me.tabMain.TabPages.AddRange(New Janus.Windows.UI.Tab.UITabPage() {Me.pagDetails, Me.pagPermissions})
        Me.tabMain.VisualStyle = Janus.Windows.UI.Tab.TabVisualStyle.Office2003
        '
        'pagDetails
        '
        Me.pagDetails.Controls.Add(Me.TableLayoutPanel1)
        Me.pagDetails.Location = New System.Drawing.Point(1, 21)
        Me.pagDetails.Name = "pagDetails"
        Me.pagDetails.Padding = New System.Windows.Forms.Padding(3)
        Me.pagDetails.Size = New System.Drawing.Size(695, 534)
        Me.pagDetails.TabStop = True
        Me.pagDetails.Text = "Details"
        '
        'pagPermissions
        '
        Me.pagPermissions.Controls.Add(Me.FensalixTooltip2)
        Me.pagPermissions.Controls.Add(Me.grdObjectGroups)
        Me.pagPermissions.Location = New System.Drawing.Point(1, 21)
        Me.pagPermissions.Name = "pagPermissions"
        Me.pagPermissions.Padding = New System.Windows.Forms.Padding(3)
        Me.pagPermissions.Size = New System.Drawing.Size(695, 514)
        Me.pagPermissions.TabStop = True
        Me.pagPermissions.Text = "Permissions"
        '
        'FensalixTooltip2
        '
        Me.FensalixTooltip2.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.FensalixTooltip2.BackColor = System.Drawing.Color.Transparent
        Me.FensalixTooltip2.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.FensalixTooltip2.Location = New System.Drawing.Point(671, 490)
        Me.FensalixTooltip2.MaximumSize = New System.Drawing.Size(18, 18)
        Me.FensalixTooltip2.MinimumSize = New System.Drawing.Size(18, 18)
        Me.FensalixTooltip2.Name = "FensalixTooltip2"
        Me.FensalixTooltip2.Size = New System.Drawing.Size(18, 18)
        Me.FensalixTooltip2.TabIndex = 12
        Me.FensalixTooltip2.Tooltip = resources.GetString("FensalixTooltip2.Tooltip")
        '
        'grdObjectGroups
        '
        Me.grdObjectGroups.AllowEdit = False
        Me.grdObjectGroups.AllowMultiSelect = False
        Me.grdObjectGroups.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grdObjectGroups.BackColor = System.Drawing.Color.Transparent
        Me.grdObjectGroups.BulkUpdatesCommand.IsVisible = False
        Me.grdObjectGroups.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grdObjectGroups.Location = New System.Drawing.Point(6, 6)
        Me.grdObjectGroups.Name = "grdObjectGroups"
        Me.grdObjectGroups.NewRecordCommand.DataEntryFormName = "FENSALIXAssignObjectActionToGroup"
        Me.grdObjectGroups.Size = New System.Drawing.Size(683, 502)
        Me.grdObjectGroups.SizeColumnstoFitGrid = True
        Me.grdObjectGroups.TabIndex = 13
        Me.grdObjectGroups.UseRecentItems = False
        Me.grdObjectGroups.ViewDetailsCommand.DataEntryFormName = ""
        Me.grdObjectGroups.ViewSettingsCommand.AllowChangeColumns = False
        Me.grdObjectGroups.ViewSettingsCommand.AllowFiltering = False
        Me.grdObjectGroups.ViewSettingsCommand.AllowSavingLoadingViews = False
        Me.grdObjectGroups.ViewSettingsCommand.AllowSorting = False
        '
        'lblAuditDetails
        '
        Me.lblAuditDetails.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblAuditDetails.Location = New System.Drawing.Point(10, 571)
        Me.lblAuditDetails.Name = "lblAuditDetails"
        Me.lblAuditDetails.Size = New System.Drawing.Size(488, 24)
        Me.lblAuditDetails.TabIndex = 15
        Me.lblAuditDetails.Text = ":"
        Me.lblAuditDetails.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'FENSALIXNewAttachmentForm
        '
        Me.AcceptButton = Me.btnOK
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(708, 604)
        Me.Controls.Add(Me.lblAuditDetails)
        Me.Controls.Add(Me.tabMain)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnOK)
        Me.MaximiseWhenOpening = False
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.MinimumSize = New System.Drawing.Size(550, 400)
        Me.Name = "FENSALIXNewAttachmentForm"
        Me.Text = "Add New Attachment"
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.pnlMain.ResumeLayout(False)
        Me.pnlMain.PerformLayout()
        Me.grpShow.ResumeLayout(False)
        Me.pnlAddTo.ResumeLayout(False)
        Me.pnlAddTo.PerformLayout()
        Me.pnlCategories.ResumeLayout(False)
        Me.pnlCategories.PerformLayout()
        Me.pnlNotesAndIsConfidential.ResumeLayout(False)
        Me.pnlNotesAndIsConfidential.PerformLayout()
        Me.pnlCaption.ResumeLayout(False)
        Me.pnlCaption.PerformLayout()
        Me.pnlFileTypeReadOnly.ResumeLayout(False)
        Me.grpShowReadOnly.ResumeLayout(False)
        CType(Me.tabMain, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabMain.ResumeLayout(False)
        Me.pagDetails.ResumeLayout(False)
        Me.pagPermissions.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
	Friend WithEvents btnBrowse As Janus.Windows.EditControls.UIButton
	Friend WithEvents btnOK As Janus.Windows.EditControls.UIButton
	Friend WithEvents btnCancel As Janus.Windows.EditControls.UIButton
	Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
	Friend WithEvents lblCaption As System.Windows.Forms.Label
	Friend WithEvents grdFiles As FENSALIXWinDataGrid
	Friend WithEvents chkAddAsLinked As FENSALIXCheckBox
	Friend WithEvents lblAddTo As System.Windows.Forms.Label
    Friend WithEvents cboAddTo As FENSALIXComboBox
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents pnlAddTo As System.Windows.Forms.Panel
    Friend WithEvents pnlMain As System.Windows.Forms.Panel
    Friend WithEvents pnlCategories As System.Windows.Forms.Panel
    Friend WithEvents lblCategories As System.Windows.Forms.Label
	Friend WithEvents txtCategories As FENSALIXCategoryPicker
	Friend WithEvents txtLocalFilename As FENSALIXEditBox
    Friend WithEvents pnlNotesAndIsConfidential As System.Windows.Forms.Panel
    Friend WithEvents lblNotes As System.Windows.Forms.Label
    Friend WithEvents optFromClipBoard As FENSALIXRadioButton
    Friend WithEvents optDocLib As FENSALIXRadioButton
    Friend WithEvents optLocal As FENSALIXRadioButton
    Friend WithEvents txtCaption As FENSALIXEditBox
    Friend WithEvents txtNotes As FENSALIXEditBox
    Friend WithEvents pnlCaption As System.Windows.Forms.Panel
    Friend WithEvents tabMain As FENSALIXTab
    Friend WithEvents pagDetails As Janus.Windows.UI.Tab.UITabPage
    Friend WithEvents pagPermissions As Janus.Windows.UI.Tab.UITabPage
    Friend WithEvents FensalixTooltip2 As FENSALIXTooltip
    Public WithEvents grdObjectGroups As FENSALIXWinDataGrid
    Friend WithEvents chkIsConfidential As FENSALIXCheckBox
    Friend WithEvents lblAuditDetails As System.Windows.Forms.Label
    Public WithEvents grpShow As System.Windows.Forms.GroupBox
    Public WithEvents optLinkOnly As FENSALIXRadioButton
    Public WithEvents optAWSBucket As FENSALIXRadioButton
    Public WithEvents optDatabase As FENSALIXRadioButton
    Friend WithEvents FensalixTooltipAWS As FENSALIXTooltip
    Friend WithEvents FensalixTooltipLinkOnly As FENSALIXTooltip
    Friend WithEvents FensalixTooltipDatabase As FENSALIXTooltip
    Friend WithEvents pnlFileTypeReadOnly As Panel
    Friend WithEvents btnOpenFile As FENSALIXButton
    Public WithEvents grpShowReadOnly As GroupBox
    Friend WithEvents FensalixTooltipAWSReadOnly As FENSALIXTooltip
    Friend WithEvents FensalixTooltipLinkOnlyReadOnly As FENSALIXTooltip
    Friend WithEvents FensalixTooltipDatabaseReadOnly As FENSALIXTooltip
    Public WithEvents optLinkOnlyReadOnly As FENSALIXRadioButton
    Public WithEvents optAWSBucketReadOnly As FENSALIXRadioButton
    Public WithEvents optDatabaseReadOnly As FENSALIXRadioButton
#End Region
End Class
