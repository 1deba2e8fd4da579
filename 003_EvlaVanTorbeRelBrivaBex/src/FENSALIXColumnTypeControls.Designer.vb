<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FENSALIXColumnTypeControls
    Inherits FENSALIXColumnTypeControlsInner

    'UserControl overrides dispose to clean up the component list.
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
        Me.components = New System.ComponentModel.Container
        Dim Label9 As System.Windows.Forms.Label
        Dim Label8 As System.Windows.Forms.Label
        Dim Label7 As System.Windows.Forms.Label
        Dim Label3 As System.Windows.Forms.Label
        Dim Label1 As System.Windows.Forms.Label
        Dim FENSALIX_DataSource_ColumnDataTableBindingSource_LinkKeyColumnInLinkedTable_ExtensionProperties As ControlExtensionProperites = New ControlExtensionProperites
        Dim FENSALIX_DataSource_ColumnDataTableBindingSource_LinkKeyColumnFromThisDataSource_ExtensionProperties As ControlExtensionProperites = New ControlExtensionProperites
        Dim FENSALIX_DataSource_ColumnDataTableBindingSource_IsLinkLinkedTableInnerJoin_ExtensionProperties As ControlExtensionProperites = New ControlExtensionProperites
        Dim GridEXLayout1 As Janus.Windows.GridEX.GridEXLayout = New Janus.Windows.GridEX.GridEXLayout
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FENSALIXColumnTypeControls))
        Dim GridEXLayout2 As Janus.Windows.GridEX.GridEXLayout = New Janus.Windows.GridEX.GridEXLayout
        Dim FENSALIX_DataSource_ColumnDataTableBindingSource_LinkLinkedTable_ExtensionProperties As ControlExtensionProperites = New ControlExtensionProperites
        Dim GridEXLayout3 As Janus.Windows.GridEX.GridEXLayout = New Janus.Windows.GridEX.GridEXLayout
        Dim FENSALIX_DataSource_ColumnDataTableBindingSource_ColumnType_ExtensionProperties As ControlExtensionProperites = New ControlExtensionProperites
        Dim FENSALIX_DataSource_ColumnDataTableBindingSource_IsAutonumber_ExtensionProperties As ControlExtensionProperites = New ControlExtensionProperites
        Dim FENSALIX_DataSource_ColumnDataTableBindingSource_DBIsRequired_ExtensionProperties As ControlExtensionProperites = New ControlExtensionProperites
        Dim FENSALIX_DataSource_ColumnDataTableBindingSource_IsPrimaryKey_ExtensionProperties As ControlExtensionProperites = New ControlExtensionProperites
        Me.FENSALIX_DataSource_ColumnDataTableBindingSource = New System.Windows.Forms.BindingSource(Me.components)
        Me.pnlLinkedColumns = New System.Windows.Forms.Panel
        Me.cboKeyColumnInLinkedTable = New FENSALIXField
        Me.cboLinkedColumnFromThisDataSource = New FENSALIXField
        Me.chkLinkedInnerJoin = New FENSALIXCheckBox
        Me.cboColumnToUseFromLinkedTable = New Janus.Windows.GridEX.EditControls.MultiColumnCombo
        Me.txtColumnToUseFromLinkedTable = New Janus.Windows.GridEX.EditControls.EditBox
        Me.txtKeyColumnInLinkedTable = New Janus.Windows.GridEX.EditControls.EditBox
        Me.cboLinkedTable = New Janus.Windows.GridEX.EditControls.MultiColumnCombo
        Me.txtLinkedTable = New Janus.Windows.GridEX.EditControls.EditBox
        Me.chkLinkedCustomSQL = New FENSALIXCheckBox
        Me.cboDatabase = New Janus.Windows.GridEX.EditControls.MultiColumnCombo
        Me.Label2 = New System.Windows.Forms.Label
        Me.lblLinkedField = New System.Windows.Forms.Label
        Me.Label14 = New System.Windows.Forms.Label
        Me.Label15 = New System.Windows.Forms.Label
        Me.Label6 = New System.Windows.Forms.Label
        Me.Label16 = New System.Windows.Forms.Label
        Me.pnlExpressions = New System.Windows.Forms.Panel
        Me.txtExpressionTextMySQL = New Janus.Windows.GridEX.EditControls.EditBox
        Me.txtExpressionText = New Janus.Windows.GridEX.EditControls.EditBox
        Me.ColumnTypeFENSALIXField = New FENSALIXField
        Me.pnlDataSourceColumns = New System.Windows.Forms.Panel
        Me.IsAutonumberFENSALIXField = New FENSALIXField
        Me.DBIsRequiredFENSALIXField = New FENSALIXField
        Me.IsPrimaryKeyFENSALIXField = New FENSALIXField
        Label9 = New System.Windows.Forms.Label
        Label8 = New System.Windows.Forms.Label
        Label7 = New System.Windows.Forms.Label
        Label3 = New System.Windows.Forms.Label
        Label1 = New System.Windows.Forms.Label
        CType(Me.FENSALIX_DataSource_ColumnDataTableBindingSource, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlLinkedColumns.SuspendLayout()
        CType(Me.cboColumnToUseFromLinkedTable, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboLinkedTable, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboDatabase, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlExpressions.SuspendLayout()
        Me.pnlDataSourceColumns.SuspendLayout()
        Me.SuspendLayout()
        '
        'Label9
        '
        Label9.AutoSize = True
        Label9.Location = New System.Drawing.Point(6, 84)
        Label9.Name = "Label9"
        Label9.Size = New System.Drawing.Size(168, 13)
        Label9.TabIndex = 21
        Label9.Text = "Key Column from this DataSource:"
        '
        'Label8
        '
        Label8.AutoSize = True
        Label8.Location = New System.Drawing.Point(261, 84)
        Label8.Name = "Label8"
        Label8.Size = New System.Drawing.Size(122, 13)
        Label8.TabIndex = 4
        Label8.Text = "Key Col in Linked Table:"
        '
        'Label7
        '
        Label7.AutoSize = True
        Label7.Location = New System.Drawing.Point(261, 124)
        Label7.Name = "Label7"
        Label7.Size = New System.Drawing.Size(165, 13)
        Label7.TabIndex = 6
        Label7.Text = "Column to use from Linked Table:"
        '
        'Label3
        '
        Label3.AutoSize = True
        Label3.Location = New System.Drawing.Point(0, 4)
        Label3.Name = "Label3"
        Label3.Size = New System.Drawing.Size(147, 13)
        Label3.TabIndex = 37
        Label3.Text = "SQL Column Expression Text:"
        '
        'Label1
        '
        Label1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Label1.AutoSize = True
        Label1.Location = New System.Drawing.Point(1, 95)
        Label1.Name = "Label1"
        Label1.Size = New System.Drawing.Size(161, 13)
        Label1.TabIndex = 39
        Label1.Text = "MySQL Column Expression Text:"
        '
        'FENSALIX_DataSource_ColumnDataTableBindingSource
        '
        Me.FENSALIX_DataSource_ColumnDataTableBindingSource.DataSource = GetType(EvlaVan.TorbeRel.VallaDor.CCC_DataSource_ColumnDataTable)
        '
        'pnlLinkedColumns
        '
        Me.pnlLinkedColumns.BackColor = System.Drawing.Color.Transparent
        Me.pnlLinkedColumns.Controls.Add(Me.cboKeyColumnInLinkedTable)
        Me.pnlLinkedColumns.Controls.Add(Me.cboLinkedColumnFromThisDataSource)
        Me.pnlLinkedColumns.Controls.Add(Me.chkLinkedInnerJoin)
        Me.pnlLinkedColumns.Controls.Add(Me.cboColumnToUseFromLinkedTable)
        Me.pnlLinkedColumns.Controls.Add(Me.txtColumnToUseFromLinkedTable)
        Me.pnlLinkedColumns.Controls.Add(Me.txtKeyColumnInLinkedTable)
        Me.pnlLinkedColumns.Controls.Add(Me.cboLinkedTable)
        Me.pnlLinkedColumns.Controls.Add(Me.txtLinkedTable)
        Me.pnlLinkedColumns.Controls.Add(Me.chkLinkedCustomSQL)
        Me.pnlLinkedColumns.Controls.Add(Me.cboDatabase)
        Me.pnlLinkedColumns.Controls.Add(Me.Label2)
        Me.pnlLinkedColumns.Controls.Add(Me.lblLinkedField)
        Me.pnlLinkedColumns.Controls.Add(Label9)
        Me.pnlLinkedColumns.Controls.Add(Label8)
        Me.pnlLinkedColumns.Controls.Add(Label7)
        Me.pnlLinkedColumns.Controls.Add(Me.Label14)
        Me.pnlLinkedColumns.Controls.Add(Me.Label15)
        Me.pnlLinkedColumns.Controls.Add(Me.Label6)
        Me.pnlLinkedColumns.Controls.Add(Me.Label16)
        Me.pnlLinkedColumns.Location = New System.Drawing.Point(3, 22)
        Me.pnlLinkedColumns.Name = "pnlLinkedColumns"
        Me.pnlLinkedColumns.Size = New System.Drawing.Size(505, 172)
        Me.pnlLinkedColumns.TabIndex = 4
        '
        'cboKeyColumnInLinkedTable
        '
        Me.cboKeyColumnInLinkedTable.ColumnNameForBinding = "LinkKeyColumnInLinkedTable"
        Me.cboKeyColumnInLinkedTable.ControlTypeOverride = EvlaVan.TorbeRel.VallaDor.FENSALIXFieldType.MultiColumnCombo
        Me.cboKeyColumnInLinkedTable.LabelWidth = 0
        Me.cboKeyColumnInLinkedTable.Location = New System.Drawing.Point(264, 100)
        Me.cboKeyColumnInLinkedTable.Name = "cboKeyColumnInLinkedTable"
        Me.cboKeyColumnInLinkedTable.ShowLabel = False
        Me.cboKeyColumnInLinkedTable.Size = New System.Drawing.Size(235, 23)
        Me.cboKeyColumnInLinkedTable.TabIndex = 28
        Me.cboKeyColumnInLinkedTable.Tag = FENSALIX_DataSource_ColumnDataTableBindingSource_LinkKeyColumnInLinkedTable_ExtensionProperties
        '
        'cboLinkedColumnFromThisDataSource
        '
        Me.cboLinkedColumnFromThisDataSource.ColumnNameForBinding = "LinkKeyColumnFromThisDataSource"
        Me.cboLinkedColumnFromThisDataSource.ControlTypeOverride = EvlaVan.TorbeRel.VallaDor.FENSALIXFieldType.MultiColumnCombo
        Me.cboLinkedColumnFromThisDataSource.LabelWidth = 0
        Me.cboLinkedColumnFromThisDataSource.Location = New System.Drawing.Point(4, 100)
        Me.cboLinkedColumnFromThisDataSource.Name = "cboLinkedColumnFromThisDataSource"
        Me.cboLinkedColumnFromThisDataSource.ShowLabel = False
        Me.cboLinkedColumnFromThisDataSource.Size = New System.Drawing.Size(211, 23)
        Me.cboLinkedColumnFromThisDataSource.TabIndex = 27
        Me.cboLinkedColumnFromThisDataSource.Tag = FENSALIX_DataSource_ColumnDataTableBindingSource_LinkKeyColumnFromThisDataSource_ExtensionProperties
        '
        'chkLinkedInnerJoin
        '
        Me.chkLinkedInnerJoin.Location = New System.Drawing.Point(421, 82)
        Me.chkLinkedInnerJoin.Name = "chkLinkedInnerJoin"
        Me.chkLinkedInnerJoin.Size = New System.Drawing.Size(70, 16)
        Me.chkLinkedInnerJoin.TabIndex = 5
        Me.chkLinkedInnerJoin.Tag = FENSALIX_DataSource_ColumnDataTableBindingSource_IsLinkLinkedTableInnerJoin_ExtensionProperties
        Me.chkLinkedInnerJoin.Text = "Inner Join?"
        '
        'cboColumnToUseFromLinkedTable
        '
        GridEXLayout1.LayoutString = resources.GetString("cboColumnToUseFromLinkedTable_DesignTimeLayout.LayoutString")
        Me.cboColumnToUseFromLinkedTable.DesignTimeLayout = GridEXLayout1
        Me.cboColumnToUseFromLinkedTable.DisplayMember = "ColumnName"
        Me.cboColumnToUseFromLinkedTable.Location = New System.Drawing.Point(262, 140)
        Me.cboColumnToUseFromLinkedTable.Name = "cboColumnToUseFromLinkedTable"
        Me.cboColumnToUseFromLinkedTable.SelectedIndex = -1
        Me.cboColumnToUseFromLinkedTable.SelectedItem = Nothing
        Me.cboColumnToUseFromLinkedTable.Size = New System.Drawing.Size(237, 20)
        Me.cboColumnToUseFromLinkedTable.TabIndex = 7
        Me.cboColumnToUseFromLinkedTable.ValueMember = "ColumnName"
        '
        'txtColumnToUseFromLinkedTable
        '
        Me.txtColumnToUseFromLinkedTable.Location = New System.Drawing.Point(266, 140)
        Me.txtColumnToUseFromLinkedTable.Name = "txtColumnToUseFromLinkedTable"
        Me.txtColumnToUseFromLinkedTable.Size = New System.Drawing.Size(202, 20)
        Me.txtColumnToUseFromLinkedTable.TabIndex = 7
        '
        'txtKeyColumnInLinkedTable
        '
        Me.txtKeyColumnInLinkedTable.Location = New System.Drawing.Point(266, 100)
        Me.txtKeyColumnInLinkedTable.Name = "txtKeyColumnInLinkedTable"
        Me.txtKeyColumnInLinkedTable.Size = New System.Drawing.Size(202, 20)
        Me.txtKeyColumnInLinkedTable.TabIndex = 5
        '
        'cboLinkedTable
        '
        GridEXLayout2.LayoutString = resources.GetString("cboLinkedTable_DesignTimeLayout.LayoutString")
        Me.cboLinkedTable.DesignTimeLayout = GridEXLayout2
        Me.cboLinkedTable.DisplayMember = "ObjectName"
        Me.cboLinkedTable.Location = New System.Drawing.Point(262, 60)
        Me.cboLinkedTable.Name = "cboLinkedTable"
        Me.cboLinkedTable.SelectedIndex = -1
        Me.cboLinkedTable.SelectedItem = Nothing
        Me.cboLinkedTable.Size = New System.Drawing.Size(237, 20)
        Me.cboLinkedTable.TabIndex = 4
        Me.cboLinkedTable.ValueMember = "ObjectName"
        '
        'txtLinkedTable
        '
        Me.txtLinkedTable.Location = New System.Drawing.Point(266, 60)
        Me.txtLinkedTable.Name = "txtLinkedTable"
        Me.txtLinkedTable.Size = New System.Drawing.Size(202, 20)
        Me.txtLinkedTable.TabIndex = 3
        '
        'chkLinkedCustomSQL
        '
        Me.chkLinkedCustomSQL.Location = New System.Drawing.Point(421, 42)
        Me.chkLinkedCustomSQL.Name = "chkLinkedCustomSQL"
        Me.chkLinkedCustomSQL.Size = New System.Drawing.Size(76, 16)
        Me.chkLinkedCustomSQL.TabIndex = 3
        Me.chkLinkedCustomSQL.Tag = FENSALIX_DataSource_ColumnDataTableBindingSource_LinkLinkedTable_ExtensionProperties
        Me.chkLinkedCustomSQL.Text = "Custom SQL"
        '
        'cboDatabase
        '
        GridEXLayout3.LayoutString = resources.GetString("cboDatabase_DesignTimeLayout.LayoutString")
        Me.cboDatabase.DesignTimeLayout = GridEXLayout3
        Me.cboDatabase.DisplayMember = "LogicalDatabaseName"
        Me.cboDatabase.Location = New System.Drawing.Point(262, 20)
        Me.cboDatabase.Name = "cboDatabase"
        Me.cboDatabase.SelectedIndex = -1
        Me.cboDatabase.SelectedItem = Nothing
        Me.cboDatabase.Size = New System.Drawing.Size(237, 20)
        Me.cboDatabase.TabIndex = 2
        Me.cboDatabase.ValueMember = "LogicalDatabaseName"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(261, 44)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(108, 13)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "Linked table (or view)"
        '
        'lblLinkedField
        '
        Me.lblLinkedField.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblLinkedField.Location = New System.Drawing.Point(9, 138)
        Me.lblLinkedField.Name = "lblLinkedField"
        Me.lblLinkedField.Size = New System.Drawing.Size(211, 23)
        Me.lblLinkedField.TabIndex = 1
        '
        'Label14
        '
        Me.Label14.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label14.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label14.Location = New System.Drawing.Point(2, 4)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(224, 166)
        Me.Label14.TabIndex = 0
        Me.Label14.Text = "This Data Source"
        '
        'Label15
        '
        Me.Label15.BackColor = System.Drawing.Color.Transparent
        Me.Label15.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label15.Location = New System.Drawing.Point(258, 4)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(246, 166)
        Me.Label15.TabIndex = 1
        Me.Label15.Text = "Linked database (Blank for same database)"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("Wingdings", 21.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(2, Byte))
        Me.Label6.Location = New System.Drawing.Point(224, 96)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(41, 32)
        Me.Label6.TabIndex = 25
        Me.Label6.Text = ChrW(&HF0F0)
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Font = New System.Drawing.Font("Wingdings", 21.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(2, Byte))
        Me.Label16.Location = New System.Drawing.Point(222, 135)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(41, 32)
        Me.Label16.TabIndex = 26
        Me.Label16.Text = ChrW(&HF0EF)
        '
        'pnlExpressions
        '
        Me.pnlExpressions.BackColor = System.Drawing.Color.Transparent
        Me.pnlExpressions.Controls.Add(Me.txtExpressionTextMySQL)
        Me.pnlExpressions.Controls.Add(Label1)
        Me.pnlExpressions.Controls.Add(Me.txtExpressionText)
        Me.pnlExpressions.Controls.Add(Label3)
        Me.pnlExpressions.Location = New System.Drawing.Point(0, 22)
        Me.pnlExpressions.Name = "pnlExpressions"
        Me.pnlExpressions.Size = New System.Drawing.Size(505, 172)
        Me.pnlExpressions.TabIndex = 1
        '
        'txtExpressionTextMySQL
        '
        Me.txtExpressionTextMySQL.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtExpressionTextMySQL.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.FENSALIX_DataSource_ColumnDataTableBindingSource, "ColumnExpressionTextMySQL", True))
        Me.txtExpressionTextMySQL.Location = New System.Drawing.Point(3, 111)
        Me.txtExpressionTextMySQL.Multiline = True
        Me.txtExpressionTextMySQL.Name = "txtExpressionTextMySQL"
        Me.txtExpressionTextMySQL.Size = New System.Drawing.Size(503, 61)
        Me.txtExpressionTextMySQL.TabIndex = 38
        '
        'txtExpressionText
        '
        Me.txtExpressionText.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtExpressionText.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.FENSALIX_DataSource_ColumnDataTableBindingSource, "ColumnExpressionText", True))
        Me.txtExpressionText.Location = New System.Drawing.Point(2, 20)
        Me.txtExpressionText.Multiline = True
        Me.txtExpressionText.Name = "txtExpressionText"
        Me.txtExpressionText.Size = New System.Drawing.Size(503, 72)
        Me.txtExpressionText.TabIndex = 8
        '
        'ColumnTypeFENSALIXField
        '
        Me.ColumnTypeFENSALIXField.ControlTypeOverride = EvlaVan.TorbeRel.VallaDor.FENSALIXFieldType.SingleSelect
        Me.ColumnTypeFENSALIXField.DataBindings.Add(New System.Windows.Forms.Binding("Value", Me.FENSALIX_DataSource_ColumnDataTableBindingSource, "ColumnType", True))
        Me.ColumnTypeFENSALIXField.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ColumnTypeFENSALIXField.IsRequiredFieldOverride = True
        Me.ColumnTypeFENSALIXField.LabelWidth = 100
        Me.ColumnTypeFENSALIXField.Location = New System.Drawing.Point(1, 0)
        Me.ColumnTypeFENSALIXField.Name = "ColumnTypeFENSALIXField"
        Me.ColumnTypeFENSALIXField.Size = New System.Drawing.Size(318, 21)
        Me.ColumnTypeFENSALIXField.TabIndex = 1
        Me.ColumnTypeFENSALIXField.Tag = FENSALIX_DataSource_ColumnDataTableBindingSource_ColumnType_ExtensionProperties
        '
        'pnlDataSourceColumns
        '
        Me.pnlDataSourceColumns.BackColor = System.Drawing.Color.Transparent
        Me.pnlDataSourceColumns.Controls.Add(Me.IsAutonumberFENSALIXField)
        Me.pnlDataSourceColumns.Controls.Add(Me.DBIsRequiredFENSALIXField)
        Me.pnlDataSourceColumns.Controls.Add(Me.IsPrimaryKeyFENSALIXField)
        Me.pnlDataSourceColumns.Location = New System.Drawing.Point(3, 22)
        Me.pnlDataSourceColumns.Name = "pnlDataSourceColumns"
        Me.pnlDataSourceColumns.Size = New System.Drawing.Size(343, 77)
        Me.pnlDataSourceColumns.TabIndex = 2
        '
        'IsAutonumberFENSALIXField
        '
        Me.IsAutonumberFENSALIXField.DataBindings.Add(New System.Windows.Forms.Binding("Value", Me.FENSALIX_DataSource_ColumnDataTableBindingSource, "IsAutonumber", True))
        Me.IsAutonumberFENSALIXField.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.IsAutonumberFENSALIXField.LabelWidth = 90
        Me.IsAutonumberFENSALIXField.Location = New System.Drawing.Point(-3, 56)
        Me.IsAutonumberFENSALIXField.Name = "IsAutonumberFENSALIXField"
        Me.IsAutonumberFENSALIXField.Size = New System.Drawing.Size(168, 21)
        Me.IsAutonumberFENSALIXField.TabIndex = 3
        Me.IsAutonumberFENSALIXField.Tag = FENSALIX_DataSource_ColumnDataTableBindingSource_IsAutonumber_ExtensionProperties
        '
        'DBIsRequiredFENSALIXField
        '
        Me.DBIsRequiredFENSALIXField.DataBindings.Add(New System.Windows.Forms.Binding("Value", Me.FENSALIX_DataSource_ColumnDataTableBindingSource, "DBIsRequired", True))
        Me.DBIsRequiredFENSALIXField.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DBIsRequiredFENSALIXField.LabelWidth = 90
        Me.DBIsRequiredFENSALIXField.Location = New System.Drawing.Point(-3, 27)
        Me.DBIsRequiredFENSALIXField.Name = "DBIsRequiredFENSALIXField"
        Me.DBIsRequiredFENSALIXField.Size = New System.Drawing.Size(168, 21)
        Me.DBIsRequiredFENSALIXField.TabIndex = 2
        Me.DBIsRequiredFENSALIXField.Tag = FENSALIX_DataSource_ColumnDataTableBindingSource_DBIsRequired_ExtensionProperties
        '
        'IsPrimaryKeyFENSALIXField
        '
        Me.IsPrimaryKeyFENSALIXField.DataBindings.Add(New System.Windows.Forms.Binding("Value", Me.FENSALIX_DataSource_ColumnDataTableBindingSource, "IsPrimaryKey", True))
        Me.IsPrimaryKeyFENSALIXField.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.IsPrimaryKeyFENSALIXField.LabelWidth = 90
        Me.IsPrimaryKeyFENSALIXField.Location = New System.Drawing.Point(-3, 0)
        Me.IsPrimaryKeyFENSALIXField.Name = "IsPrimaryKeyFENSALIXField"
        Me.IsPrimaryKeyFENSALIXField.Size = New System.Drawing.Size(168, 21)
        Me.IsPrimaryKeyFENSALIXField.TabIndex = 1
        Me.IsPrimaryKeyFENSALIXField.Tag = FENSALIX_DataSource_ColumnDataTableBindingSource_IsPrimaryKey_ExtensionProperties
        '
        'FENSALIXColumnTypeControls
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.Controls.Add(Me.ColumnTypeFENSALIXField)
        Me.Controls.Add(Me.pnlExpressions)
        Me.Controls.Add(Me.pnlLinkedColumns)
        Me.Controls.Add(Me.pnlDataSourceColumns)
        Me.Name = "FENSALIXColumnTypeControls"
        Me.Size = New System.Drawing.Size(508, 197)
        CType(Me.FENSALIX_DataSource_ColumnDataTableBindingSource, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlLinkedColumns.ResumeLayout(False)
        Me.pnlLinkedColumns.PerformLayout()
        CType(Me.cboColumnToUseFromLinkedTable, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboLinkedTable, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboDatabase, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlExpressions.ResumeLayout(False)
        Me.pnlExpressions.PerformLayout()
        Me.pnlDataSourceColumns.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents FENSALIX_DataSource_ColumnDataTableBindingSource As System.Windows.Forms.BindingSource
    Friend WithEvents pnlLinkedColumns As System.Windows.Forms.Panel
    Friend WithEvents chkLinkedInnerJoin As FENSALIXCheckBox
    Friend WithEvents cboColumnToUseFromLinkedTable As Janus.Windows.GridEX.EditControls.MultiColumnCombo
    Friend WithEvents txtColumnToUseFromLinkedTable As Janus.Windows.GridEX.EditControls.EditBox
    Friend WithEvents txtKeyColumnInLinkedTable As Janus.Windows.GridEX.EditControls.EditBox
    Friend WithEvents cboLinkedTable As Janus.Windows.GridEX.EditControls.MultiColumnCombo
    Friend WithEvents txtLinkedTable As Janus.Windows.GridEX.EditControls.EditBox
    Friend WithEvents chkLinkedCustomSQL As FENSALIXCheckBox
    Friend WithEvents cboDatabase As Janus.Windows.GridEX.EditControls.MultiColumnCombo
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents lblLinkedField As System.Windows.Forms.Label
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents pnlDataSourceColumns As System.Windows.Forms.Panel
    Friend WithEvents IsAutonumberFENSALIXField As FENSALIXField
    Friend WithEvents DBIsRequiredFENSALIXField As FENSALIXField
    Friend WithEvents IsPrimaryKeyFENSALIXField As FENSALIXField
    Friend WithEvents pnlExpressions As System.Windows.Forms.Panel
    Friend WithEvents txtExpressionText As Janus.Windows.GridEX.EditControls.EditBox
    Public WithEvents ColumnTypeFENSALIXField As FENSALIXField
    Friend WithEvents txtExpressionTextMySQL As Janus.Windows.GridEX.EditControls.EditBox
    Friend WithEvents cboLinkedColumnFromThisDataSource As FENSALIXField
    Friend WithEvents cboKeyColumnInLinkedTable As FENSALIXField

End Class
