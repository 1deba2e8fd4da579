<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FENSALIXDataSourceAdd
    Inherits CCCbaseForm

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
        Dim grdDBObjects_DesignTimeLayout As Janus.Windows.GridEX.GridEXLayout = New Janus.Windows.GridEX.GridEXLayout()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FENSALIXDataSourceAdd))
        Me.Label1 = New System.Windows.Forms.Label()
        Me.cboDatabase = New Janus.Windows.EditControls.UIComboBox()
        Me.UiGroupBox1 = New Janus.Windows.EditControls.UIGroupBox()
        Me.optSP = New Janus.Windows.EditControls.UIRadioButton()
        Me.optSQL = New Janus.Windows.EditControls.UIRadioButton()
        Me.optTables = New Janus.Windows.EditControls.UIRadioButton()
        Me.optViews = New Janus.Windows.EditControls.UIRadioButton()
        Me.grdDBObjects = New Janus.Windows.GridEX.GridEX()
        Me.btnOK = New Janus.Windows.EditControls.UIButton()
        Me.btnCancel = New Janus.Windows.EditControls.UIButton()
        Me.chkShowFENSALIX = New Janus.Windows.EditControls.UICheckBox()
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.btnBrowse = New Janus.Windows.EditControls.UIButton()
        Me.txtCodeFolder = New Janus.Windows.GridEX.EditControls.EditBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.chkReports = New Janus.Windows.EditControls.UICheckBox()
        Me.chkImports = New Janus.Windows.EditControls.UICheckBox()
        Me.grpCacheLevel = New FENSALIXGroupBox()
        Me.optCacheLevelAlways = New Janus.Windows.EditControls.UIRadioButton()
        Me.optCacheLevelEmptyResults = New Janus.Windows.EditControls.UIRadioButton()
        Me.optCacheLevelNever = New Janus.Windows.EditControls.UIRadioButton()
        Me.grpCode = New Janus.Windows.EditControls.UIGroupBox()
        Me.chkHasTableAdapter = New Janus.Windows.EditControls.UICheckBox()
        Me.chkHasCode = New Janus.Windows.EditControls.UICheckBox()
        Me.grpDataSourceAvailability = New FENSALIXGroupBox()
        Me.optDataSourceBoth = New Janus.Windows.EditControls.UIRadioButton()
        Me.optDataSourceOffline = New Janus.Windows.EditControls.UIRadioButton()
        Me.optDataSourceOnline = New Janus.Windows.EditControls.UIRadioButton()
        Me.FolderBrowserDialog1 = New System.Windows.Forms.FolderBrowserDialog()
        Me.chkMessages = New Janus.Windows.EditControls.UICheckBox()
        Me.chkSupportsNotes = New Janus.Windows.EditControls.UICheckBox()
        Me.chkTriggers = New Janus.Windows.EditControls.UICheckBox()
        Me.chkSupportsLists = New Janus.Windows.EditControls.UICheckBox()
        Me.txtSearch = New FENSALIXEditBox()
        Me.txtSQLText = New FENSALIXEditBox()
        Me.pnlSQLText = New System.Windows.Forms.Panel()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.txtDataSourceName = New FENSALIXEditBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.chkHasXML = New Janus.Windows.EditControls.UICheckBox()
        CType(Me.UiGroupBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UiGroupBox1.SuspendLayout()
        CType(Me.grdDBObjects, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grpCacheLevel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpCacheLevel.SuspendLayout()
        CType(Me.grpCode, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpCode.SuspendLayout()
        CType(Me.grpDataSourceAvailability, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpDataSourceAvailability.SuspendLayout()
        Me.pnlSQLText.SuspendLayout()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(7, 21)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(53, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Database"
        '
        'cboDatabase
        '
        Me.cboDatabase.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cboDatabase.Location = New System.Drawing.Point(64, 16)
        Me.cboDatabase.Name = "cboDatabase"
        Me.cboDatabase.Size = New System.Drawing.Size(194, 21)
        Me.cboDatabase.TabIndex = 0
        '
        'UiGroupBox1
        '
        Me.UiGroupBox1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.UiGroupBox1.BackColor = System.Drawing.Color.Transparent
        Me.UiGroupBox1.Controls.Add(Me.optSP)
        Me.UiGroupBox1.Controls.Add(Me.optSQL)
        Me.UiGroupBox1.Controls.Add(Me.optTables)
        Me.UiGroupBox1.Controls.Add(Me.optViews)
        Me.UiGroupBox1.Location = New System.Drawing.Point(262, 8)
        Me.UiGroupBox1.Name = "UiGroupBox1"
        Me.UiGroupBox1.Size = New System.Drawing.Size(215, 36)
        Me.UiGroupBox1.TabIndex = 1
        Me.UiGroupBox1.Text = "Object Types"
        '
        'optSP
        '
        Me.optSP.Location = New System.Drawing.Point(118, 13)
        Me.optSP.Name = "optSP"
        Me.optSP.Size = New System.Drawing.Size(40, 18)
        Me.optSP.TabIndex = 2
        Me.optSP.Text = "SP"
        Me.optSP.ToolTipText = "Stored Procedure"
        '
        'optSQL
        '
        Me.optSQL.Location = New System.Drawing.Point(163, 13)
        Me.optSQL.Name = "optSQL"
        Me.optSQL.Size = New System.Drawing.Size(42, 18)
        Me.optSQL.TabIndex = 2
        Me.optSQL.Text = "SQL"
        '
        'optTables
        '
        Me.optTables.Checked = True
        Me.optTables.Location = New System.Drawing.Point(9, 13)
        Me.optTables.Name = "optTables"
        Me.optTables.Size = New System.Drawing.Size(52, 18)
        Me.optTables.TabIndex = 0
        Me.optTables.TabStop = True
        Me.optTables.Text = "Tables"
        '
        'optViews
        '
        Me.optViews.Location = New System.Drawing.Point(65, 13)
        Me.optViews.Name = "optViews"
        Me.optViews.Size = New System.Drawing.Size(49, 18)
        Me.optViews.TabIndex = 1
        Me.optViews.Text = "Views"
        '
        'grdDBObjects
        '
        Me.grdDBObjects.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grdDBObjects.ColumnAutoResize = True
        grdDBObjects_DesignTimeLayout.LayoutString = resources.GetString("grdDBObjects_DesignTimeLayout.LayoutString")
        Me.grdDBObjects.DesignTimeLayout = grdDBObjects_DesignTimeLayout
        Me.grdDBObjects.GroupByBoxVisible = False
        Me.grdDBObjects.Location = New System.Drawing.Point(9, 50)
        Me.grdDBObjects.Name = "grdDBObjects"
        Me.grdDBObjects.RowHeaders = Janus.Windows.GridEX.InheritableBoolean.[True]
        Me.grdDBObjects.SelectionMode = Janus.Windows.GridEX.SelectionMode.MultipleSelection
        Me.grdDBObjects.Size = New System.Drawing.Size(685, 476)
        Me.grdDBObjects.TabIndex = 3
        '
        'btnOK
        '
        Me.btnOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnOK.Location = New System.Drawing.Point(495, 668)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(96, 32)
        Me.btnOK.TabIndex = 1019
        Me.btnOK.Text = "&OK"
        '
        'btnCancel
        '
        Me.btnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Location = New System.Drawing.Point(597, 668)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(96, 32)
        Me.btnCancel.TabIndex = 1020
        Me.btnCancel.Text = "&Cancel"
        '
        'chkShowFENSALIX
        '
        Me.chkShowFENSALIX.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.chkShowFENSALIX.Location = New System.Drawing.Point(486, 13)
        Me.chkShowFENSALIX.Name = "chkShowFENSALIX"
        Me.chkShowFENSALIX.Size = New System.Drawing.Size(49, 30)
        Me.chkShowFENSALIX.TabIndex = 2
        Me.chkShowFENSALIX.Text = "Show FENSALIX?"
        Me.chkShowFENSALIX.ToolTipText = "Show CAF objects (objects starting with _FENSALIX_)"
        '
        'ImageList1
        '
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Magenta
        Me.ImageList1.Images.SetKeyName(0, "OpenFolder.bmp")
        '
        'btnBrowse
        '
        Me.btnBrowse.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnBrowse.ImageIndex = 0
        Me.btnBrowse.ImageList = Me.ImageList1
        Me.btnBrowse.Location = New System.Drawing.Point(649, 42)
        Me.btnBrowse.Name = "btnBrowse"
        Me.btnBrowse.Size = New System.Drawing.Size(29, 25)
        Me.btnBrowse.TabIndex = 5
        '
        'txtCodeFolder
        '
        Me.txtCodeFolder.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtCodeFolder.Location = New System.Drawing.Point(62, 46)
        Me.txtCodeFolder.Name = "txtCodeFolder"
        Me.txtCodeFolder.Size = New System.Drawing.Size(581, 21)
        Me.txtCodeFolder.TabIndex = 4
        '
        'Label2
        '
        Me.Label2.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(6, 49)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(51, 13)
        Me.Label2.TabIndex = 3
        Me.Label2.Text = "Location:"
        '
        'chkReports
        '
        Me.chkReports.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.chkReports.Location = New System.Drawing.Point(9, 677)
        Me.chkReports.Name = "chkReports"
        Me.chkReports.Size = New System.Drawing.Size(73, 22)
        Me.chkReports.TabIndex = 9
        Me.chkReports.Text = "Reports?"
        '
        'chkImports
        '
        Me.chkImports.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.chkImports.Location = New System.Drawing.Point(167, 677)
        Me.chkImports.Name = "chkImports"
        Me.chkImports.Size = New System.Drawing.Size(73, 22)
        Me.chkImports.TabIndex = 11
        Me.chkImports.Text = "Imports?"
        '
        'grpCacheLevel
        '
        Me.grpCacheLevel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.grpCacheLevel.BackColor = System.Drawing.Color.Transparent
        Me.grpCacheLevel.BindableValue = New Integer?(0)
        Me.grpCacheLevel.Controls.Add(Me.optCacheLevelAlways)
        Me.grpCacheLevel.Controls.Add(Me.optCacheLevelEmptyResults)
        Me.grpCacheLevel.Controls.Add(Me.optCacheLevelNever)
        Me.grpCacheLevel.Location = New System.Drawing.Point(281, 533)
        Me.grpCacheLevel.Name = "grpCacheLevel"
        Me.grpCacheLevel.Size = New System.Drawing.Size(273, 45)
        Me.grpCacheLevel.TabIndex = 5
        Me.grpCacheLevel.Text = "Data Caching"
        '
        'optCacheLevelAlways
        '
        Me.optCacheLevelAlways.Location = New System.Drawing.Point(200, 16)
        Me.optCacheLevelAlways.Name = "optCacheLevelAlways"
        Me.optCacheLevelAlways.Size = New System.Drawing.Size(66, 23)
        Me.optCacheLevelAlways.TabIndex = 2
        Me.optCacheLevelAlways.Tag = "2"
        Me.optCacheLevelAlways.Text = "Always"
        '
        'optCacheLevelEmptyResults
        '
        Me.optCacheLevelEmptyResults.Location = New System.Drawing.Point(79, 16)
        Me.optCacheLevelEmptyResults.Name = "optCacheLevelEmptyResults"
        Me.optCacheLevelEmptyResults.Size = New System.Drawing.Size(115, 23)
        Me.optCacheLevelEmptyResults.TabIndex = 1
        Me.optCacheLevelEmptyResults.Tag = "1"
        Me.optCacheLevelEmptyResults.Text = "Only empty results"
        '
        'optCacheLevelNever
        '
        Me.optCacheLevelNever.Checked = True
        Me.optCacheLevelNever.Location = New System.Drawing.Point(13, 16)
        Me.optCacheLevelNever.Name = "optCacheLevelNever"
        Me.optCacheLevelNever.Size = New System.Drawing.Size(60, 23)
        Me.optCacheLevelNever.TabIndex = 0
        Me.optCacheLevelNever.TabStop = True
        Me.optCacheLevelNever.Tag = "0"
        Me.optCacheLevelNever.Text = "Never"
        '
        'grpCode
        '
        Me.grpCode.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grpCode.BackColor = System.Drawing.Color.Transparent
        Me.grpCode.Controls.Add(Me.chkHasXML)
        Me.grpCode.Controls.Add(Me.chkHasTableAdapter)
        Me.grpCode.Controls.Add(Me.chkHasCode)
        Me.grpCode.Controls.Add(Me.txtCodeFolder)
        Me.grpCode.Controls.Add(Me.Label2)
        Me.grpCode.Controls.Add(Me.btnBrowse)
        Me.grpCode.Location = New System.Drawing.Point(9, 584)
        Me.grpCode.Name = "grpCode"
        Me.grpCode.Size = New System.Drawing.Size(684, 76)
        Me.grpCode.TabIndex = 8
        Me.grpCode.Text = "Code Generation"
        '
        'chkHasTableAdapter
        '
        Me.chkHasTableAdapter.Location = New System.Drawing.Point(219, 20)
        Me.chkHasTableAdapter.Name = "chkHasTableAdapter"
        Me.chkHasTableAdapter.Size = New System.Drawing.Size(133, 22)
        Me.chkHasTableAdapter.TabIndex = 1
        Me.chkHasTableAdapter.Text = "Has Table Adapter?"
        '
        'chkHasCode
        '
        Me.chkHasCode.Checked = True
        Me.chkHasCode.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkHasCode.Location = New System.Drawing.Point(114, 20)
        Me.chkHasCode.Name = "chkHasCode"
        Me.chkHasCode.Size = New System.Drawing.Size(93, 22)
        Me.chkHasCode.TabIndex = 0
        Me.chkHasCode.Text = "Has Code?"
        '
        'grpDataSourceAvailability
        '
        Me.grpDataSourceAvailability.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.grpDataSourceAvailability.BackColor = System.Drawing.Color.Transparent
        Me.grpDataSourceAvailability.BindableValue = New Integer?(1)
        Me.grpDataSourceAvailability.Controls.Add(Me.optDataSourceBoth)
        Me.grpDataSourceAvailability.Controls.Add(Me.optDataSourceOffline)
        Me.grpDataSourceAvailability.Controls.Add(Me.optDataSourceOnline)
        Me.grpDataSourceAvailability.Location = New System.Drawing.Point(9, 533)
        Me.grpDataSourceAvailability.Name = "grpDataSourceAvailability"
        Me.grpDataSourceAvailability.Size = New System.Drawing.Size(266, 45)
        Me.grpDataSourceAvailability.TabIndex = 4
        Me.grpDataSourceAvailability.Text = "Data Source Availability"
        '
        'optDataSourceBoth
        '
        Me.optDataSourceBoth.Location = New System.Drawing.Point(200, 16)
        Me.optDataSourceBoth.Name = "optDataSourceBoth"
        Me.optDataSourceBoth.Size = New System.Drawing.Size(47, 23)
        Me.optDataSourceBoth.TabIndex = 2
        Me.optDataSourceBoth.Tag = "2"
        Me.optDataSourceBoth.Text = "Both "
        '
        'optDataSourceOffline
        '
        Me.optDataSourceOffline.Location = New System.Drawing.Point(108, 16)
        Me.optDataSourceOffline.Name = "optDataSourceOffline"
        Me.optDataSourceOffline.Size = New System.Drawing.Size(86, 23)
        Me.optDataSourceOffline.TabIndex = 1
        Me.optDataSourceOffline.Tag = "0"
        Me.optDataSourceOffline.Text = "Offline Only"
        '
        'optDataSourceOnline
        '
        Me.optDataSourceOnline.Checked = True
        Me.optDataSourceOnline.Location = New System.Drawing.Point(13, 16)
        Me.optDataSourceOnline.Name = "optDataSourceOnline"
        Me.optDataSourceOnline.Size = New System.Drawing.Size(89, 23)
        Me.optDataSourceOnline.TabIndex = 0
        Me.optDataSourceOnline.TabStop = True
        Me.optDataSourceOnline.Tag = "1"
        Me.optDataSourceOnline.Text = "Online Only"
        '
        'chkMessages
        '
        Me.chkMessages.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.chkMessages.Location = New System.Drawing.Point(88, 677)
        Me.chkMessages.Name = "chkMessages"
        Me.chkMessages.Size = New System.Drawing.Size(73, 22)
        Me.chkMessages.TabIndex = 10
        Me.chkMessages.Text = "Messages?"
        '
        'chkSupportsNotes
        '
        Me.chkSupportsNotes.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.chkSupportsNotes.Location = New System.Drawing.Point(325, 677)
        Me.chkSupportsNotes.Name = "chkSupportsNotes"
        Me.chkSupportsNotes.Size = New System.Drawing.Size(73, 22)
        Me.chkSupportsNotes.TabIndex = 13
        Me.chkSupportsNotes.Text = "Notes?"
        '
        'chkTriggers
        '
        Me.chkTriggers.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.chkTriggers.Location = New System.Drawing.Point(246, 677)
        Me.chkTriggers.Name = "chkTriggers"
        Me.chkTriggers.Size = New System.Drawing.Size(73, 22)
        Me.chkTriggers.TabIndex = 12
        Me.chkTriggers.Text = "Triggers?"
        '
        'chkSupportsLists
        '
        Me.chkSupportsLists.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.chkSupportsLists.Location = New System.Drawing.Point(404, 677)
        Me.chkSupportsLists.Name = "chkSupportsLists"
        Me.chkSupportsLists.Size = New System.Drawing.Size(73, 22)
        Me.chkSupportsLists.TabIndex = 1021
        Me.chkSupportsLists.Text = "Lists?"
        '
        'txtSearch
        '
        Me.txtSearch.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtSearch.ButtonFont = New System.Drawing.Font("Symbol", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(2, Byte))
        Me.txtSearch.ButtonText = ChrW(&HF0B4)
        Me.txtSearch.Location = New System.Drawing.Point(543, 17)
        Me.txtSearch.Name = "txtSearch"
        Me.txtSearch.Size = New System.Drawing.Size(150, 21)
        Me.txtSearch.TabIndex = 1022
        Me.txtSearch.Text = Nothing
        Me.txtSearch.WatermarkText = "Object Search"
        '
        'txtSQLText
        '
        Me.txtSQLText.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtSQLText.Location = New System.Drawing.Point(3, 52)
        Me.txtSQLText.Multiline = True
        Me.txtSQLText.Name = "txtSQLText"
        Me.txtSQLText.Size = New System.Drawing.Size(659, 422)
        Me.txtSQLText.TabIndex = 1023
        '
        'pnlSQLText
        '
        Me.pnlSQLText.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pnlSQLText.Controls.Add(Me.Label4)
        Me.pnlSQLText.Controls.Add(Me.txtDataSourceName)
        Me.pnlSQLText.Controls.Add(Me.Label3)
        Me.pnlSQLText.Controls.Add(Me.txtSQLText)
        Me.pnlSQLText.Location = New System.Drawing.Point(10, 50)
        Me.pnlSQLText.Name = "pnlSQLText"
        Me.pnlSQLText.Size = New System.Drawing.Size(665, 477)
        Me.pnlSQLText.TabIndex = 1024
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(3, 7)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(100, 13)
        Me.Label4.TabIndex = 1026
        Me.Label4.Text = "Data Source Name:"
        '
        'txtDataSourceName
        '
        Me.txtDataSourceName.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtDataSourceName.Location = New System.Drawing.Point(109, 3)
        Me.txtDataSourceName.Name = "txtDataSourceName"
        Me.txtDataSourceName.Size = New System.Drawing.Size(553, 21)
        Me.txtDataSourceName.TabIndex = 1025
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(3, 36)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(55, 13)
        Me.Label3.TabIndex = 1024
        Me.Label3.Text = "SQL Text:"
        '
        'chkHasXML
        '
        Me.chkHasXML.Checked = True
        Me.chkHasXML.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkHasXML.Location = New System.Drawing.Point(8, 20)
        Me.chkHasXML.Name = "chkHasXML"
        Me.chkHasXML.Size = New System.Drawing.Size(93, 22)
        Me.chkHasXML.TabIndex = 6
        Me.chkHasXML.Text = "Has XML?"
        '
        'FENSALIXDataSourceAdd
        '
        Me.AcceptButton = Me.btnOK
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(699, 705)
        Me.Controls.Add(Me.pnlSQLText)
        Me.Controls.Add(Me.txtSearch)
        Me.Controls.Add(Me.chkSupportsLists)
        Me.Controls.Add(Me.chkTriggers)
        Me.Controls.Add(Me.chkSupportsNotes)
        Me.Controls.Add(Me.chkMessages)
        Me.Controls.Add(Me.grpDataSourceAvailability)
        Me.Controls.Add(Me.grpCode)
        Me.Controls.Add(Me.grpCacheLevel)
        Me.Controls.Add(Me.chkImports)
        Me.Controls.Add(Me.chkReports)
        Me.Controls.Add(Me.chkShowFENSALIX)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.grdDBObjects)
        Me.Controls.Add(Me.UiGroupBox1)
        Me.Controls.Add(Me.cboDatabase)
        Me.Controls.Add(Me.Label1)
        Me.Name = "FENSALIXDataSourceAdd"
        Me.Text = "Add DataSource(s)"
        CType(Me.UiGroupBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UiGroupBox1.ResumeLayout(False)
        CType(Me.grdDBObjects, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grpCacheLevel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpCacheLevel.ResumeLayout(False)
        CType(Me.grpCode, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpCode.ResumeLayout(False)
        Me.grpCode.PerformLayout()
        CType(Me.grpDataSourceAvailability, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpDataSourceAvailability.ResumeLayout(False)
        Me.pnlSQLText.ResumeLayout(False)
        Me.pnlSQLText.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents cboDatabase As Janus.Windows.EditControls.UIComboBox
    Friend WithEvents UiGroupBox1 As Janus.Windows.EditControls.UIGroupBox
    Friend WithEvents optTables As Janus.Windows.EditControls.UIRadioButton
    Friend WithEvents optViews As Janus.Windows.EditControls.UIRadioButton
    Friend WithEvents grdDBObjects As Janus.Windows.GridEX.GridEX
    Friend WithEvents btnOK As Janus.Windows.EditControls.UIButton
    Friend WithEvents btnCancel As Janus.Windows.EditControls.UIButton
    Friend WithEvents chkShowFENSALIX As Janus.Windows.EditControls.UICheckBox
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents btnBrowse As Janus.Windows.EditControls.UIButton
    Friend WithEvents txtCodeFolder As Janus.Windows.GridEX.EditControls.EditBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents chkReports As Janus.Windows.EditControls.UICheckBox
    Friend WithEvents chkImports As Janus.Windows.EditControls.UICheckBox
    Public WithEvents grpCacheLevel As FENSALIXGroupBox
    Friend WithEvents optCacheLevelAlways As Janus.Windows.EditControls.UIRadioButton
    Friend WithEvents optCacheLevelEmptyResults As Janus.Windows.EditControls.UIRadioButton
    Friend WithEvents optCacheLevelNever As Janus.Windows.EditControls.UIRadioButton
    Friend WithEvents grpCode As Janus.Windows.EditControls.UIGroupBox
    Friend WithEvents chkHasTableAdapter As Janus.Windows.EditControls.UICheckBox
    Friend WithEvents chkHasCode As Janus.Windows.EditControls.UICheckBox
    Public WithEvents grpDataSourceAvailability As FENSALIXGroupBox
    Friend WithEvents optDataSourceBoth As Janus.Windows.EditControls.UIRadioButton
    Friend WithEvents optDataSourceOffline As Janus.Windows.EditControls.UIRadioButton
    Friend WithEvents optDataSourceOnline As Janus.Windows.EditControls.UIRadioButton
    Friend WithEvents FolderBrowserDialog1 As System.Windows.Forms.FolderBrowserDialog
    Friend WithEvents chkMessages As Janus.Windows.EditControls.UICheckBox
    Friend WithEvents chkSupportsNotes As Janus.Windows.EditControls.UICheckBox
    Friend WithEvents chkTriggers As Janus.Windows.EditControls.UICheckBox
    Friend WithEvents chkSupportsLists As Janus.Windows.EditControls.UICheckBox
    Friend WithEvents txtSearch As FENSALIXEditBox
    Friend WithEvents optSQL As Janus.Windows.EditControls.UIRadioButton
    Friend WithEvents optSP As Janus.Windows.EditControls.UIRadioButton
    Friend WithEvents txtSQLText As FENSALIXEditBox
    Friend WithEvents pnlSQLText As System.Windows.Forms.Panel
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents txtDataSourceName As FENSALIXEditBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents chkHasXML As Janus.Windows.EditControls.UICheckBox
End Class
