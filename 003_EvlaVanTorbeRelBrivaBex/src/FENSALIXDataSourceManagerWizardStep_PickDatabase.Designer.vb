<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FENSALIXDataSourceManagerWizardStep_PickDatabase
    Inherits FENSALIXBaseWizardStep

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
        Me.optTables = New Janus.Windows.EditControls.UIRadioButton()
        Me.optViews = New Janus.Windows.EditControls.UIRadioButton()
        Me.grpType = New Janus.Windows.EditControls.UIGroupBox()
        Me.optStoredProcedure = New Janus.Windows.EditControls.UIRadioButton()
        Me.optFile = New Janus.Windows.EditControls.UIRadioButton()
        Me.optSQL = New Janus.Windows.EditControls.UIRadioButton()
        Me.cboObjectName = New EvlaVan.TorbeRel.BrivaBex.FENSALIXMultiColumnComboSearchable()
        Me.FENSALIX_DataSourceDataTableBindingSource = New System.Windows.Forms.BindingSource(Me.components)
        Me.lblTableAndViewNote = New System.Windows.Forms.Label()
        Me.lblTblViewName = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.lblInfo = New System.Windows.Forms.Label()
        Me.pnlDetail = New System.Windows.Forms.TableLayoutPanel()
        Me.fldDescriptiveText = New EvlaVan.TorbeRel.BrivaBex.CCCField()
        Me.fldSQLText = New EvlaVan.TorbeRel.BrivaBex.CCCField()
        Me.fldCaption = New EvlaVan.TorbeRel.BrivaBex.CCCField()
        Me.fldDatabaseName = New EvlaVan.TorbeRel.BrivaBex.CCCField()
        Me.lblDatabaseDisabled = New System.Windows.Forms.Label()
        Me.lblFileType = New System.Windows.Forms.Label()
        Me.lblFilePath = New System.Windows.Forms.Label()
        Me.lblOLEDBTableSource = New System.Windows.Forms.Label()
        Me.cboFileType = New EvlaVan.TorbeRel.BrivaBex.FENSALIXComboBox()
        Me.FensalixFilePicker1 = New EvlaVan.TorbeRel.BrivaBex.FENSALIXFilePicker()
        Me.CCCOLEDBTableSource1 = New EvlaVan.TorbeRel.BrivaBex.CCCOLEDBTableSource()
        Me.lblOLEDBPassword = New System.Windows.Forms.Label()
        Me.txtOLEDBPassword = New EvlaVan.TorbeRel.BrivaBex.FENSALIXEditBox()
        Me.cboFileTypeFensalixRequiredFieldIcon = New EvlaVan.TorbeRel.BrivaBex.FENSALIXRequiredFieldIcon()
        Me.FensalixFilePicker1FensalixRequiredFieldIcon = New EvlaVan.TorbeRel.BrivaBex.FENSALIXRequiredFieldIcon()
        Me.CCCOLEDBTableSource1FensalixRequiredFieldIcon = New EvlaVan.TorbeRel.BrivaBex.FENSALIXRequiredFieldIcon()
        Me.cboObjectNameFensalixRequiredFieldIcon = New EvlaVan.TorbeRel.BrivaBex.FENSALIXRequiredFieldIcon()
        Me.FENSALIX_DataSource_ColumnDataTableBindingSource = New System.Windows.Forms.BindingSource(Me.components)
        CType(Me.grpType, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpType.SuspendLayout()
        CType(Me.FENSALIX_DataSourceDataTableBindingSource, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlDetail.SuspendLayout()
        CType(Me.FENSALIX_DataSource_ColumnDataTableBindingSource, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'optTables
        '
        Me.optTables.AutoSize = True
        Me.optTables.Checked = True
        Me.optTables.Location = New System.Drawing.Point(9, 16)
        Me.optTables.Name = "optTables"
        Me.optTables.Size = New System.Drawing.Size(47, 18)
        Me.optTables.TabIndex = 0
        Me.optTables.TabStop = True
        Me.optTables.Text = "Table"
        Me.optTables.ToolTipText = "Create a new data source based on a table from a database"
        '
        'optViews
        '
        Me.optViews.AutoSize = True
        Me.optViews.Location = New System.Drawing.Point(62, 16)
        Me.optViews.Name = "optViews"
        Me.optViews.Size = New System.Drawing.Size(43, 18)
        Me.optViews.TabIndex = 1
        Me.optViews.Text = "View"
        Me.optViews.ToolTipText = "Create a new data source based on a view from a database"
        '
        'grpType
        '
        Me.grpType.BackColor = System.Drawing.Color.Transparent
        Me.grpType.Controls.Add(Me.optStoredProcedure)
        Me.grpType.Controls.Add(Me.optFile)
        Me.grpType.Controls.Add(Me.optSQL)
        Me.grpType.Controls.Add(Me.optTables)
        Me.grpType.Controls.Add(Me.optViews)
        Me.grpType.Location = New System.Drawing.Point(13, 12)
        Me.grpType.Name = "grpType"
        Me.grpType.Size = New System.Drawing.Size(342, 43)
        Me.grpType.TabIndex = 0
        Me.grpType.Text = "Data Source Object Type"
        '
        'optStoredProcedure
        '
        Me.optStoredProcedure.AutoSize = True
        Me.optStoredProcedure.Location = New System.Drawing.Point(111, 16)
        Me.optStoredProcedure.Name = "optStoredProcedure"
        Me.optStoredProcedure.Size = New System.Drawing.Size(105, 18)
        Me.optStoredProcedure.TabIndex = 3
        Me.optStoredProcedure.Text = "Stored Procedure"
        Me.optStoredProcedure.ToolTipText = "Create a new data source based on custom SQL text that returns data from a  databa" &
    "se(s)"
        '
        'optFile
        '
        Me.optFile.AutoSize = True
        Me.optFile.Location = New System.Drawing.Point(293, 16)
        Me.optFile.Name = "optFile"
        Me.optFile.Size = New System.Drawing.Size(37, 18)
        Me.optFile.TabIndex = 4
        Me.optFile.Text = "File"
        Me.optFile.ToolTipText = "Create a new data source based on an external file"
        '
        'optSQL
        '
        Me.optSQL.AutoSize = True
        Me.optSQL.Location = New System.Drawing.Point(222, 16)
        Me.optSQL.Name = "optSQL"
        Me.optSQL.Size = New System.Drawing.Size(65, 18)
        Me.optSQL.TabIndex = 2
        Me.optSQL.Text = "SQL Text"
        Me.optSQL.ToolTipText = "Create a new data source based on custom SQL text that returns data from a  databa" &
    "se(s)"
        '
        'cboObjectName
        '
        Me.cboObjectName.AcceptsReturn = True
        Me.cboObjectName.AcceptsTab = True
        Me.cboObjectName.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cboObjectName.ButtonStyle = Janus.Windows.GridEX.EditControls.EditButtonStyle.Ellipsis
        Me.cboObjectName.Location = New System.Drawing.Point(167, 164)
        Me.cboObjectName.Name = "cboObjectName"
        Me.cboObjectName.Size = New System.Drawing.Size(502, 21)
        Me.cboObjectName.TabIndex = 2
        '
        'FENSALIX_DataSourceDataTableBindingSource
        '
        Me.FENSALIX_DataSourceDataTableBindingSource.DataSource = GetType(EvlaVan.TorbeRel.VallaDor.CCC_DataSourceDataTable)
        '
        'lblTableAndViewNote
        '
        Me.lblTableAndViewNote.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblTableAndViewNote.BackColor = System.Drawing.Color.Transparent
        Me.lblTableAndViewNote.ForeColor = System.Drawing.SystemColors.GrayText
        Me.lblTableAndViewNote.Location = New System.Drawing.Point(361, 16)
        Me.lblTableAndViewNote.Name = "lblTableAndViewNote"
        Me.lblTableAndViewNote.Size = New System.Drawing.Size(334, 43)
        Me.lblTableAndViewNote.TabIndex = 1
        Me.lblTableAndViewNote.Text = "NOTE: If the database you require is not available in the drop down list below, ad" &
    "d it first on the Database tab of the Data Source Manager screen."
        Me.lblTableAndViewNote.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblTblViewName
        '
        Me.lblTblViewName.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.lblTblViewName.AutoSize = True
        Me.lblTblViewName.BackColor = System.Drawing.Color.Transparent
        Me.lblTblViewName.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTblViewName.Location = New System.Drawing.Point(3, 168)
        Me.lblTblViewName.Name = "lblTblViewName"
        Me.lblTblViewName.Size = New System.Drawing.Size(108, 13)
        Me.lblTblViewName.TabIndex = 1
        Me.lblTblViewName.Text = "Table/View Name:"
        '
        'Label4
        '
        Me.Label4.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label4.BackColor = System.Drawing.Color.Transparent
        Me.Label4.ForeColor = System.Drawing.SystemColors.GrayText
        Me.Label4.Location = New System.Drawing.Point(19, 65)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(676, 20)
        Me.Label4.TabIndex = 2
        Me.Label4.Text = "After choosing the data source object type, configure the object below..." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        '
        'lblInfo
        '
        Me.lblInfo.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblInfo.BackColor = System.Drawing.Color.Transparent
        Me.lblInfo.ForeColor = System.Drawing.SystemColors.GrayText
        Me.lblInfo.Location = New System.Drawing.Point(23, 463)
        Me.lblInfo.Name = "lblInfo"
        Me.lblInfo.Size = New System.Drawing.Size(672, 32)
        Me.lblInfo.TabIndex = 4
        Me.lblInfo.Text = "Then, when you click next the Columns from the Database object will be detected al" &
    "lowing you to customise the Data Source Columns on the next step of the wizard." &
    ".." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        '
        'pnlDetail
        '
        Me.pnlDetail.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pnlDetail.AutoSize = True
        Me.pnlDetail.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.pnlDetail.ColumnCount = 3
        Me.pnlDetail.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 152.0!))
        Me.pnlDetail.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 12.0!))
        Me.pnlDetail.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.pnlDetail.Controls.Add(Me.fldDescriptiveText, 0, 9)
        Me.pnlDetail.Controls.Add(Me.fldSQLText, 0, 7)
        Me.pnlDetail.Controls.Add(Me.fldCaption, 0, 8)
        Me.pnlDetail.Controls.Add(Me.lblTblViewName, 0, 6)
        Me.pnlDetail.Controls.Add(Me.cboObjectName, 2, 6)
        Me.pnlDetail.Controls.Add(Me.fldDatabaseName, 0, 0)
        Me.pnlDetail.Controls.Add(Me.lblDatabaseDisabled, 2, 1)
        Me.pnlDetail.Controls.Add(Me.lblFileType, 0, 2)
        Me.pnlDetail.Controls.Add(Me.lblFilePath, 0, 3)
        Me.pnlDetail.Controls.Add(Me.lblOLEDBTableSource, 0, 5)
        Me.pnlDetail.Controls.Add(Me.cboFileType, 2, 2)
        Me.pnlDetail.Controls.Add(Me.FensalixFilePicker1, 2, 3)
        Me.pnlDetail.Controls.Add(Me.CCCOLEDBTableSource1, 2, 5)
        Me.pnlDetail.Controls.Add(Me.lblOLEDBPassword, 0, 4)
        Me.pnlDetail.Controls.Add(Me.txtOLEDBPassword, 2, 4)
        Me.pnlDetail.Controls.Add(Me.cboFileTypeFensalixRequiredFieldIcon, 1, 2)
        Me.pnlDetail.Controls.Add(Me.FensalixFilePicker1FensalixRequiredFieldIcon, 1, 3)
        Me.pnlDetail.Controls.Add(Me.CCCOLEDBTableSource1FensalixRequiredFieldIcon, 1, 5)
        Me.pnlDetail.Controls.Add(Me.cboObjectNameFensalixRequiredFieldIcon, 1, 6)
        Me.pnlDetail.Location = New System.Drawing.Point(20, 88)
        Me.pnlDetail.Name = "pnlDetail"
        Me.pnlDetail.RowCount = 10
        Me.pnlDetail.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.pnlDetail.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.pnlDetail.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.pnlDetail.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.pnlDetail.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.pnlDetail.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.pnlDetail.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.pnlDetail.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.pnlDetail.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.pnlDetail.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.pnlDetail.Size = New System.Drawing.Size(672, 365)
        Me.pnlDetail.TabIndex = 3
        '
        'fldDescriptiveText
        '
        Me.fldDescriptiveText.AllowMultiLine = True
        Me.fldDescriptiveText.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.fldDescriptiveText.AutoHeight = False
        Me.fldDescriptiveText.AutoWidth = False
        Me.fldDescriptiveText.CaptionOverride = Nothing
        Me.pnlDetail.SetColumnSpan(Me.fldDescriptiveText, 3)
        Me.fldDescriptiveText.DataBindings.Add(New System.Windows.Forms.Binding("Value", Me.FENSALIX_DataSourceDataTableBindingSource, "DescriptiveText", True))
        Me.fldDescriptiveText.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.fldDescriptiveText.LabelWidth = 164
        Me.fldDescriptiveText.Location = New System.Drawing.Point(3, 322)
        Me.fldDescriptiveText.Name = "fldDescriptiveText"
        Me.fldDescriptiveText.Size = New System.Drawing.Size(666, 40)
        Me.fldDescriptiveText.TabIndex = 5
        '
        'fldSQLText
        '
        Me.fldSQLText.AllowMultiLine = True
        Me.fldSQLText.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.fldSQLText.AutoHeight = False
        Me.fldSQLText.AutoWidth = False
        Me.fldSQLText.CaptionOverride = Nothing
        Me.pnlDetail.SetColumnSpan(Me.fldSQLText, 3)
        Me.fldSQLText.CustomFindButtonToolTipText = "Maintain SQL for Data Source"
        Me.fldSQLText.DataBindings.Add(New System.Windows.Forms.Binding("Value", Me.FENSALIX_DataSourceDataTableBindingSource, "SQLText", True))
        Me.fldSQLText.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.fldSQLText.LabelWidth = 164
        Me.fldSQLText.Location = New System.Drawing.Point(3, 191)
        Me.fldSQLText.Name = "fldSQLText"
        Me.fldSQLText.ShowFindButtonOverride = True
        Me.fldSQLText.Size = New System.Drawing.Size(666, 98)
        Me.fldSQLText.TabIndex = 3
        '
        'fldCaption
        '
        Me.fldCaption.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.fldCaption.AutoWidth = False
        Me.fldCaption.CaptionOverride = Nothing
        Me.pnlDetail.SetColumnSpan(Me.fldCaption, 3)
        Me.fldCaption.DataBindings.Add(New System.Windows.Forms.Binding("Value", Me.FENSALIX_DataSourceDataTableBindingSource, "Caption", True))
        Me.fldCaption.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.fldCaption.IsRequiredFieldOverride = True
        Me.fldCaption.LabelWidth = 164
        Me.fldCaption.Location = New System.Drawing.Point(3, 295)
        Me.fldCaption.Name = "fldCaption"
        Me.fldCaption.Size = New System.Drawing.Size(666, 21)
        Me.fldCaption.TabIndex = 4
        '
        'fldDatabaseName
        '
        Me.fldDatabaseName.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.fldDatabaseName.AutoWidth = False
        Me.fldDatabaseName.CaptionOverride = Nothing
        Me.pnlDetail.SetColumnSpan(Me.fldDatabaseName, 3)
        Me.fldDatabaseName.DataBindings.Add(New System.Windows.Forms.Binding("Value", Me.FENSALIX_DataSourceDataTableBindingSource, "DatabaseName", True))
        Me.fldDatabaseName.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.fldDatabaseName.IsRequiredFieldOverride = True
        Me.fldDatabaseName.LabelWidth = 164
        Me.fldDatabaseName.Location = New System.Drawing.Point(3, 3)
        Me.fldDatabaseName.Name = "fldDatabaseName"
        Me.fldDatabaseName.Size = New System.Drawing.Size(666, 21)
        Me.fldDatabaseName.TabIndex = 0
        '
        'lblDatabaseDisabled
        '
        Me.lblDatabaseDisabled.AutoSize = True
        Me.lblDatabaseDisabled.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblDatabaseDisabled.ForeColor = System.Drawing.Color.Red
        Me.lblDatabaseDisabled.Location = New System.Drawing.Point(167, 27)
        Me.lblDatabaseDisabled.Name = "lblDatabaseDisabled"
        Me.lblDatabaseDisabled.Size = New System.Drawing.Size(502, 26)
        Me.lblDatabaseDisabled.TabIndex = 6
        Me.lblDatabaseDisabled.Text = "The selected database is not enabled. This database can be enabled from the Datab" &
    "ases tab on the Data Source Manager"
        '
        'lblFileType
        '
        Me.lblFileType.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.lblFileType.AutoSize = True
        Me.lblFileType.BackColor = System.Drawing.Color.Transparent
        Me.lblFileType.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFileType.Location = New System.Drawing.Point(3, 60)
        Me.lblFileType.Name = "lblFileType"
        Me.lblFileType.Size = New System.Drawing.Size(60, 13)
        Me.lblFileType.TabIndex = 7
        Me.lblFileType.Text = "File Type:"
        Me.lblFileType.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'lblFilePath
        '
        Me.lblFilePath.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.lblFilePath.AutoSize = True
        Me.lblFilePath.BackColor = System.Drawing.Color.Transparent
        Me.lblFilePath.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFilePath.Location = New System.Drawing.Point(3, 87)
        Me.lblFilePath.Name = "lblFilePath"
        Me.lblFilePath.Size = New System.Drawing.Size(58, 13)
        Me.lblFilePath.TabIndex = 8
        Me.lblFilePath.Text = "File Path:"
        Me.lblFilePath.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'lblOLEDBTableSource
        '
        Me.lblOLEDBTableSource.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.lblOLEDBTableSource.AutoSize = True
        Me.lblOLEDBTableSource.BackColor = System.Drawing.Color.Transparent
        Me.lblOLEDBTableSource.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblOLEDBTableSource.Location = New System.Drawing.Point(3, 141)
        Me.lblOLEDBTableSource.Name = "lblOLEDBTableSource"
        Me.lblOLEDBTableSource.Size = New System.Drawing.Size(121, 13)
        Me.lblOLEDBTableSource.TabIndex = 9
        Me.lblOLEDBTableSource.Text = "OLEDB Table Source:"
        Me.lblOLEDBTableSource.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'cboFileType
        '
        Me.cboFileType.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cboFileType.ComboStyle = Janus.Windows.EditControls.ComboStyle.DropDownList
        Me.cboFileType.Location = New System.Drawing.Point(167, 56)
        Me.cboFileType.Name = "cboFileType"
        Me.cboFileType.Size = New System.Drawing.Size(502, 21)
        Me.cboFileType.TabIndex = 10
        '
        'FensalixFilePicker1
        '
        Me.FensalixFilePicker1.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.FensalixFilePicker1.Location = New System.Drawing.Point(167, 83)
        Me.FensalixFilePicker1.Name = "FensalixFilePicker1"
        Me.FensalixFilePicker1.Size = New System.Drawing.Size(502, 21)
        Me.FensalixFilePicker1.TabIndex = 11
        '
        'CCCOLEDBTableSource1
        '
        Me.CCCOLEDBTableSource1.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CCCOLEDBTableSource1.IsReadOnly = False
        Me.CCCOLEDBTableSource1.Location = New System.Drawing.Point(167, 137)
        Me.CCCOLEDBTableSource1.Name = "CCCOLEDBTableSource1"
        Me.CCCOLEDBTableSource1.Size = New System.Drawing.Size(502, 21)
        Me.CCCOLEDBTableSource1.TabIndex = 12
        Me.CCCOLEDBTableSource1.TableName = Nothing
        '
        'lblOLEDBPassword
        '
        Me.lblOLEDBPassword.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.lblOLEDBPassword.AutoSize = True
        Me.lblOLEDBPassword.BackColor = System.Drawing.Color.Transparent
        Me.lblOLEDBPassword.Location = New System.Drawing.Point(3, 114)
        Me.lblOLEDBPassword.Name = "lblOLEDBPassword"
        Me.lblOLEDBPassword.Size = New System.Drawing.Size(57, 13)
        Me.lblOLEDBPassword.TabIndex = 13
        Me.lblOLEDBPassword.Text = "Password:"
        Me.lblOLEDBPassword.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'txtOLEDBPassword
        '
        Me.txtOLEDBPassword.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.FENSALIX_DataSourceDataTableBindingSource, "OLEDBPassword", True))
        Me.txtOLEDBPassword.Location = New System.Drawing.Point(167, 110)
        Me.txtOLEDBPassword.Name = "txtOLEDBPassword"
        Me.txtOLEDBPassword.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.txtOLEDBPassword.Size = New System.Drawing.Size(502, 21)
        Me.txtOLEDBPassword.TabIndex = 14
        '
        'cboFileTypeFensalixRequiredFieldIcon
        '
        Me.cboFileTypeFensalixRequiredFieldIcon.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.cboFileTypeFensalixRequiredFieldIcon.Location = New System.Drawing.Point(155, 61)
        Me.cboFileTypeFensalixRequiredFieldIcon.MaximumSize = New System.Drawing.Size(10, 10)
        Me.cboFileTypeFensalixRequiredFieldIcon.MinimumSize = New System.Drawing.Size(10, 10)
        Me.cboFileTypeFensalixRequiredFieldIcon.Name = "cboFileTypeFensalixRequiredFieldIcon"
        Me.cboFileTypeFensalixRequiredFieldIcon.Size = New System.Drawing.Size(10, 10)
        Me.cboFileTypeFensalixRequiredFieldIcon.TabIndex = 15
        '
        'FensalixFilePicker1FensalixRequiredFieldIcon
        '
        Me.FensalixFilePicker1FensalixRequiredFieldIcon.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.FensalixFilePicker1FensalixRequiredFieldIcon.Location = New System.Drawing.Point(155, 89)
        Me.FensalixFilePicker1FensalixRequiredFieldIcon.Margin = New System.Windows.Forms.Padding(3, 5, 3, 3)
        Me.FensalixFilePicker1FensalixRequiredFieldIcon.MaximumSize = New System.Drawing.Size(10, 10)
        Me.FensalixFilePicker1FensalixRequiredFieldIcon.MinimumSize = New System.Drawing.Size(10, 10)
        Me.FensalixFilePicker1FensalixRequiredFieldIcon.Name = "FensalixFilePicker1FensalixRequiredFieldIcon"
        Me.FensalixFilePicker1FensalixRequiredFieldIcon.Size = New System.Drawing.Size(10, 10)
        Me.FensalixFilePicker1FensalixRequiredFieldIcon.TabIndex = 16
        '
        'CCCOLEDBTableSource1FensalixRequiredFieldIcon
        '
        Me.CCCOLEDBTableSource1FensalixRequiredFieldIcon.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.CCCOLEDBTableSource1FensalixRequiredFieldIcon.Location = New System.Drawing.Point(155, 143)
        Me.CCCOLEDBTableSource1FensalixRequiredFieldIcon.Margin = New System.Windows.Forms.Padding(3, 5, 3, 3)
        Me.CCCOLEDBTableSource1FensalixRequiredFieldIcon.MaximumSize = New System.Drawing.Size(10, 10)
        Me.CCCOLEDBTableSource1FensalixRequiredFieldIcon.MinimumSize = New System.Drawing.Size(10, 10)
        Me.CCCOLEDBTableSource1FensalixRequiredFieldIcon.Name = "CCCOLEDBTableSource1FensalixRequiredFieldIcon"
        Me.CCCOLEDBTableSource1FensalixRequiredFieldIcon.Size = New System.Drawing.Size(10, 10)
        Me.CCCOLEDBTableSource1FensalixRequiredFieldIcon.TabIndex = 17
        '
        'cboObjectNameFensalixRequiredFieldIcon
        '
        Me.cboObjectNameFensalixRequiredFieldIcon.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.cboObjectNameFensalixRequiredFieldIcon.Location = New System.Drawing.Point(155, 170)
        Me.cboObjectNameFensalixRequiredFieldIcon.Margin = New System.Windows.Forms.Padding(3, 5, 3, 3)
        Me.cboObjectNameFensalixRequiredFieldIcon.MaximumSize = New System.Drawing.Size(10, 10)
        Me.cboObjectNameFensalixRequiredFieldIcon.MinimumSize = New System.Drawing.Size(10, 10)
        Me.cboObjectNameFensalixRequiredFieldIcon.Name = "cboObjectNameFensalixRequiredFieldIcon"
        Me.cboObjectNameFensalixRequiredFieldIcon.Size = New System.Drawing.Size(10, 10)
        Me.cboObjectNameFensalixRequiredFieldIcon.TabIndex = 18
        '
        'FENSALIX_DataSource_ColumnDataTableBindingSource
        '
        Me.FENSALIX_DataSource_ColumnDataTableBindingSource.DataSource = GetType(EvlaVan.TorbeRel.VallaDor.CCC_DataSource_ColumnDataTable)
        '
        'FENSALIXDataSourceManagerWizardStep_PickDatabase
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.Controls.Add(Me.pnlDetail)
        Me.Controls.Add(Me.lblInfo)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.lblTableAndViewNote)
        Me.Controls.Add(Me.grpType)
        Me.Name = "FENSALIXDataSourceManagerWizardStep_PickDatabase"
        Me.Size = New System.Drawing.Size(732, 502)
        Me.StepDescription = "Please select the database and the object in the database that is to become a dat" &
    "a source."
        Me.StepName = "Pick Database Object"
        CType(Me.grpType, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpType.ResumeLayout(False)
        CType(Me.FENSALIX_DataSourceDataTableBindingSource, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlDetail.ResumeLayout(False)
        Me.pnlDetail.PerformLayout()
        CType(Me.FENSALIX_DataSource_ColumnDataTableBindingSource, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents optTables As Janus.Windows.EditControls.UIRadioButton
    Friend WithEvents optViews As Janus.Windows.EditControls.UIRadioButton
    Friend WithEvents grpType As Janus.Windows.EditControls.UIGroupBox
    Friend WithEvents FENSALIX_DataSourceDataTableBindingSource As System.Windows.Forms.BindingSource
    Friend WithEvents cboObjectName As EvlaVan.TorbeRel.BrivaBex.FENSALIXMultiColumnComboSearchable
    Friend WithEvents fldDescriptiveText As EvlaVan.TorbeRel.BrivaBex.CCCField
    Friend WithEvents fldCaption As EvlaVan.TorbeRel.BrivaBex.CCCField
    Friend WithEvents fldDatabaseName As EvlaVan.TorbeRel.BrivaBex.CCCField
    Friend WithEvents lblTableAndViewNote As System.Windows.Forms.Label
    Friend WithEvents lblTblViewName As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents lblInfo As System.Windows.Forms.Label
    Friend WithEvents FENSALIX_DataSource_ColumnDataTableBindingSource As System.Windows.Forms.BindingSource
    Friend WithEvents optSQL As Janus.Windows.EditControls.UIRadioButton
    Friend WithEvents fldSQLText As EvlaVan.TorbeRel.BrivaBex.CCCField
    Friend WithEvents pnlDetail As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents lblDatabaseDisabled As System.Windows.Forms.Label
    Friend WithEvents optFile As Janus.Windows.EditControls.UIRadioButton
    Friend WithEvents lblFileType As System.Windows.Forms.Label
    Friend WithEvents lblFilePath As System.Windows.Forms.Label
    Friend WithEvents lblOLEDBTableSource As System.Windows.Forms.Label
    Friend WithEvents cboFileType As EvlaVan.TorbeRel.BrivaBex.FENSALIXComboBox
    Friend WithEvents FensalixFilePicker1 As EvlaVan.TorbeRel.BrivaBex.FENSALIXFilePicker
    Friend WithEvents CCCOLEDBTableSource1 As EvlaVan.TorbeRel.BrivaBex.CCCOLEDBTableSource
    Friend WithEvents lblOLEDBPassword As System.Windows.Forms.Label
    Friend WithEvents txtOLEDBPassword As EvlaVan.TorbeRel.BrivaBex.FENSALIXEditBox
    Friend WithEvents cboFileTypeFensalixRequiredFieldIcon As EvlaVan.TorbeRel.BrivaBex.FENSALIXRequiredFieldIcon
    Friend WithEvents FensalixFilePicker1FensalixRequiredFieldIcon As EvlaVan.TorbeRel.BrivaBex.FENSALIXRequiredFieldIcon
    Friend WithEvents CCCOLEDBTableSource1FensalixRequiredFieldIcon As EvlaVan.TorbeRel.BrivaBex.FENSALIXRequiredFieldIcon
    Friend WithEvents cboObjectNameFensalixRequiredFieldIcon As EvlaVan.TorbeRel.BrivaBex.FENSALIXRequiredFieldIcon
    Friend WithEvents optStoredProcedure As Janus.Windows.EditControls.UIRadioButton

End Class
