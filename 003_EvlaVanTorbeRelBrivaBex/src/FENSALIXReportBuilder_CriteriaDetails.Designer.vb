<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FENSALIXReportBuilder_CriteriaDetails
    Inherits CCCbaseDetailsForm(Of EvlaVan.TorbeRel.VallaDor.CCC_DataView_CriteriaExpressionRow, EvlaVan.TorbeRel.VallaDor.CCCReportDataSet)

    'Form overrides dispose to clean up the component list.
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
        Dim GridEXLayout1 As Janus.Windows.GridEX.GridEXLayout = New Janus.Windows.GridEX.GridEXLayout()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FENSALIXReportBuilder_CriteriaDetails))
        Me.lblMinValues = New System.Windows.Forms.Label()
        Me.lblMaxValues = New System.Windows.Forms.Label()
        Me.FENSALIX_DataView_CriteriaExpressionBindingSource = New System.Windows.Forms.BindingSource(Me.components)
        Me.txtMinValues = New EvlaVan.TorbeRel.BrivaBex.FENSALIXIntegerUpDown()
        Me.txtMaxValues = New EvlaVan.TorbeRel.BrivaBex.FENSALIXIntegerUpDown()
        Me.grpCriteriaType = New EvlaVan.TorbeRel.BrivaBex.FENSALIXGroupBox()
        Me.CustomCriteriaTypeFensalixField = New EvlaVan.TorbeRel.BrivaBex.CCCField()
        Me.LookupFilterDataViewIDFensalixField = New EvlaVan.TorbeRel.BrivaBex.CCCField()
        Me.lblLookupColumn = New System.Windows.Forms.Label()
        Me.cboLookupDataSourceColumnName = New EvlaVan.TorbeRel.BrivaBex.FENSALIXMultiColumnComboSearchable()
        Me.cboLookupDataSource = New EvlaVan.TorbeRel.BrivaBex.FENSALIXMultiColumnComboSearchable()
        Me.cboDatabase = New Janus.Windows.GridEX.EditControls.MultiColumnCombo()
        Me.LookupValueListIDFensalixField = New EvlaVan.TorbeRel.BrivaBex.CCCField()
        Me.optValueListLookup = New EvlaVan.TorbeRel.BrivaBex.FENSALIXRadioButton()
        Me.optCriteriaTypeDefault = New EvlaVan.TorbeRel.BrivaBex.FENSALIXRadioButton()
        Me.optDataSourceLookup = New EvlaVan.TorbeRel.BrivaBex.FENSALIXRadioButton()
        Me.FensalixTab1 = New EvlaVan.TorbeRel.BrivaBex.FENSALIXTab()
        Me.pagDetails = New Janus.Windows.UI.Tab.UITabPage()
        Me.CopyCriteriaFromTopLevelParentReportFensalixField = New EvlaVan.TorbeRel.BrivaBex.CCCField()
        Me.NeedToSelectJustASingleValueFensalixField = New EvlaVan.TorbeRel.BrivaBex.CCCField()
        Me.pnlMinMaxValues = New System.Windows.Forms.Panel()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.IsRequiredFensalixField = New EvlaVan.TorbeRel.BrivaBex.CCCField()
        Me.IsCriteriaAlsoAvailableForContextReportsFENSALIXField = New EvlaVan.TorbeRel.BrivaBex.CCCField()
        Me.TooltipFensalixField = New EvlaVan.TorbeRel.BrivaBex.CCCField()
        Me.grpDefaultValue = New EvlaVan.TorbeRel.BrivaBex.FENSALIXGroupBox()
        Me.btnExpression = New EvlaVan.TorbeRel.BrivaBex.FENSALIXButton()
        Me.Expression2DisplayValuesFensalixField_Value = New EvlaVan.TorbeRel.BrivaBex.CCCField()
        Me.optDefaultValueNone = New EvlaVan.TorbeRel.BrivaBex.FENSALIXRadioButton()
        Me.IsUserEditableFensalixField = New EvlaVan.TorbeRel.BrivaBex.CCCField()
        Me.Expression2DisplayValuesFensalixField_Expression = New EvlaVan.TorbeRel.BrivaBex.CCCField()
        Me.OperatorFensalixField = New EvlaVan.TorbeRel.BrivaBex.CCCField()
        Me.optDefaultValueExpression = New EvlaVan.TorbeRel.BrivaBex.FENSALIXRadioButton()
        Me.optDefaultValuePicker = New EvlaVan.TorbeRel.BrivaBex.FENSALIXRadioButton()
        Me.btnDefaultValue = New EvlaVan.TorbeRel.BrivaBex.FENSALIXButton()
        Me.pagLinks = New Janus.Windows.UI.Tab.UITabPage()
        Me.grdCriteriaLinks = New EvlaVan.TorbeRel.BrivaBex.FENSALIXWinDataGrid()
        Me.fldCriteriaUserOrder = New EvlaVan.TorbeRel.BrivaBex.CCCField()
        Me.CriteriaNameFensalixField = New EvlaVan.TorbeRel.BrivaBex.CCCField()
        Me.FensalixGroupBox1 = New EvlaVan.TorbeRel.BrivaBex.FENSALIXGroupBox()
        Me.FensalixTooltip1 = New EvlaVan.TorbeRel.BrivaBex.FENSALIXTooltip()
        Me.optColumnsCustom = New EvlaVan.TorbeRel.BrivaBex.FENSALIXRadioButton()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.FensalixAvailableColumnComboNew1 = New EvlaVan.TorbeRel.BrivaBex.FENSALIXAvailableColumnComboNew()
        Me.optColumnsReport = New EvlaVan.TorbeRel.BrivaBex.FENSALIXRadioButton()
        Me.optColumnsDataSource = New EvlaVan.TorbeRel.BrivaBex.FENSALIXRadioButton()
        CType(Me.FENSALIX_DataView_CriteriaExpressionBindingSource, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grpCriteriaType, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpCriteriaType.SuspendLayout()
        CType(Me.cboDatabase, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.FensalixTab1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.FensalixTab1.SuspendLayout()
        Me.pagDetails.SuspendLayout()
        Me.pnlMinMaxValues.SuspendLayout()
        CType(Me.grpDefaultValue, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpDefaultValue.SuspendLayout()
        Me.pagLinks.SuspendLayout()
        CType(Me.FensalixGroupBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.FensalixGroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'DetailsToolbar
        '
        Me.DetailsToolbar.Location = New System.Drawing.Point(3, 520)
        Me.DetailsToolbar.Size = New System.Drawing.Size(523, 38)
        '
        'lblMinValues
        '
        Me.lblMinValues.AutoSize = True
        Me.lblMinValues.BackColor = System.Drawing.Color.Transparent
        Me.lblMinValues.Location = New System.Drawing.Point(-1, 5)
        Me.lblMinValues.Name = "lblMinValues"
        Me.lblMinValues.Size = New System.Drawing.Size(49, 13)
        Me.lblMinValues.TabIndex = 1003
        Me.lblMinValues.Text = "Between"
        '
        'lblMaxValues
        '
        Me.lblMaxValues.AutoSize = True
        Me.lblMaxValues.BackColor = System.Drawing.Color.Transparent
        Me.lblMaxValues.Location = New System.Drawing.Point(91, 5)
        Me.lblMaxValues.Name = "lblMaxValues"
        Me.lblMaxValues.Size = New System.Drawing.Size(25, 13)
        Me.lblMaxValues.TabIndex = 1004
        Me.lblMaxValues.Text = "and"
        '
        'FENSALIX_DataView_CriteriaExpressionBindingSource
        '
        Me.FENSALIX_DataView_CriteriaExpressionBindingSource.DataSource = GetType(EvlaVan.TorbeRel.VallaDor.FENSALIX_DataView_CriteriaExpressionDataTable)
        '
        'txtMinValues
        '
        Me.txtMinValues.DataBindings.Add(New System.Windows.Forms.Binding("BindableValue", Me.FENSALIX_DataView_CriteriaExpressionBindingSource, "MinValues", True))
        Me.txtMinValues.Location = New System.Drawing.Point(49, 1)
        Me.txtMinValues.Maximum = 2147483647
        Me.txtMinValues.Minimum = -2147483648
        Me.txtMinValues.Name = "txtMinValues"
        Me.txtMinValues.Size = New System.Drawing.Size(40, 21)
        Me.txtMinValues.TabIndex = 1001
        '
        'txtMaxValues
        '
        Me.txtMaxValues.DataBindings.Add(New System.Windows.Forms.Binding("BindableValue", Me.FENSALIX_DataView_CriteriaExpressionBindingSource, "MaxValues", True))
        Me.txtMaxValues.Location = New System.Drawing.Point(117, 1)
        Me.txtMaxValues.Maximum = 2147483647
        Me.txtMaxValues.Minimum = -2147483648
        Me.txtMaxValues.Name = "txtMaxValues"
        Me.txtMaxValues.NullBehavior = Janus.Windows.GridEX.NumericEditNullBehavior.SetZeroIfNothing
        Me.txtMaxValues.Size = New System.Drawing.Size(40, 21)
        Me.txtMaxValues.TabIndex = 1002
        '
        'grpCriteriaType
        '
        Me.grpCriteriaType.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grpCriteriaType.BackColor = System.Drawing.Color.Transparent
        Me.grpCriteriaType.BindableValue = Nothing
        Me.grpCriteriaType.Controls.Add(Me.CustomCriteriaTypeFensalixField)
        Me.grpCriteriaType.Controls.Add(Me.LookupFilterDataViewIDFensalixField)
        Me.grpCriteriaType.Controls.Add(Me.lblLookupColumn)
        Me.grpCriteriaType.Controls.Add(Me.cboLookupDataSourceColumnName)
        Me.grpCriteriaType.Controls.Add(Me.cboLookupDataSource)
        Me.grpCriteriaType.Controls.Add(Me.cboDatabase)
        Me.grpCriteriaType.Controls.Add(Me.LookupValueListIDFensalixField)
        Me.grpCriteriaType.Controls.Add(Me.optValueListLookup)
        Me.grpCriteriaType.Controls.Add(Me.optCriteriaTypeDefault)
        Me.grpCriteriaType.Controls.Add(Me.optDataSourceLookup)
        Me.grpCriteriaType.DataBindings.Add(New System.Windows.Forms.Binding("BindableValue", Me.FENSALIX_DataView_CriteriaExpressionBindingSource, "CriteriaTypeID", True))
        Me.grpCriteriaType.Location = New System.Drawing.Point(9, 107)
        Me.grpCriteriaType.Name = "grpCriteriaType"
        Me.grpCriteriaType.Size = New System.Drawing.Size(499, 155)
        Me.grpCriteriaType.TabIndex = 1007
        Me.grpCriteriaType.Text = "Criteria Picker Type"
        '
        'CustomCriteriaTypeFensalixField
        '
        Me.CustomCriteriaTypeFensalixField.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CustomCriteriaTypeFensalixField.AutoWidth = False
        Me.CustomCriteriaTypeFensalixField.CaptionOverride = "Criteria Type"
        Me.CustomCriteriaTypeFensalixField.ColumnNameForBinding = "CustomCriteriaType"
        Me.CustomCriteriaTypeFensalixField.CustomDataControlTooltipTextShowIcon = True
        Me.CustomCriteriaTypeFensalixField.IsRequiredFieldOverride = True
        Me.CustomCriteriaTypeFensalixField.LabelWidth = 107
        Me.CustomCriteriaTypeFensalixField.Location = New System.Drawing.Point(23, 20)
        Me.CustomCriteriaTypeFensalixField.Name = "CustomCriteriaTypeFensalixField"
        Me.CustomCriteriaTypeFensalixField.Size = New System.Drawing.Size(272, 23)
        Me.CustomCriteriaTypeFensalixField.TabIndex = 1019
        '
        'LookupFilterDataViewIDFensalixField
        '
        Me.LookupFilterDataViewIDFensalixField.AutoWidth = False
        Me.LookupFilterDataViewIDFensalixField.CaptionOverride = "Lookup View:"
        Me.LookupFilterDataViewIDFensalixField.ColumnNameForBinding = "LookupFilterDataViewID"
        Me.LookupFilterDataViewIDFensalixField.ControlTypeOverride = EvlaVan.TorbeRel.VallaDor.FENSALIXFieldType.DataView
        Me.LookupFilterDataViewIDFensalixField.CustomDataControlTooltipTextShowIcon = True
        Me.LookupFilterDataViewIDFensalixField.LabelWidth = 107
        Me.LookupFilterDataViewIDFensalixField.Location = New System.Drawing.Point(23, 99)
        Me.LookupFilterDataViewIDFensalixField.Name = "LookupFilterDataViewIDFensalixField"
        Me.LookupFilterDataViewIDFensalixField.Size = New System.Drawing.Size(470, 23)
        Me.LookupFilterDataViewIDFensalixField.TabIndex = 1018
        '
        'lblLookupColumn
        '
        Me.lblLookupColumn.AutoSize = True
        Me.lblLookupColumn.Location = New System.Drawing.Point(23, 78)
        Me.lblLookupColumn.Name = "lblLookupColumn"
        Me.lblLookupColumn.Size = New System.Drawing.Size(104, 13)
        Me.lblLookupColumn.TabIndex = 1017
        Me.lblLookupColumn.Text = "Lookup Key Column:"
        '
        'cboLookupDataSourceColumnName
        '
        Me.cboLookupDataSourceColumnName.AcceptsReturn = True
        Me.cboLookupDataSourceColumnName.AcceptsTab = True
        Me.cboLookupDataSourceColumnName.ButtonStyle = Janus.Windows.GridEX.EditControls.EditButtonStyle.Ellipsis
        Me.cboLookupDataSourceColumnName.DataBindings.Add(New System.Windows.Forms.Binding("SelectedValue", Me.FENSALIX_DataView_CriteriaExpressionBindingSource, "LookupDataSourceColumnName", True))
        Me.cboLookupDataSourceColumnName.Location = New System.Drawing.Point(130, 74)
        Me.cboLookupDataSourceColumnName.Name = "cboLookupDataSourceColumnName"
        Me.cboLookupDataSourceColumnName.Size = New System.Drawing.Size(363, 21)
        Me.cboLookupDataSourceColumnName.TabIndex = 1016
        '
        'cboLookupDataSource
        '
        Me.cboLookupDataSource.AcceptsReturn = True
        Me.cboLookupDataSource.AcceptsTab = True
        Me.cboLookupDataSource.ButtonStyle = Janus.Windows.GridEX.EditControls.EditButtonStyle.Ellipsis
        Me.cboLookupDataSource.DataBindings.Add(New System.Windows.Forms.Binding("SelectedValue", Me.FENSALIX_DataView_CriteriaExpressionBindingSource, "LookupDataSourceID", True))
        Me.cboLookupDataSource.Location = New System.Drawing.Point(284, 48)
        Me.cboLookupDataSource.Name = "cboLookupDataSource"
        Me.cboLookupDataSource.Size = New System.Drawing.Size(209, 21)
        Me.cboLookupDataSource.TabIndex = 1015
        '
        'cboDatabase
        '
        Me.cboDatabase.DataBindings.Add(New System.Windows.Forms.Binding("Value", Me.FENSALIX_DataView_CriteriaExpressionBindingSource, "LookupDatabaseLogicalName", True))
        GridEXLayout1.LayoutString = resources.GetString("cboDatabase_DesignTimeLayout.LayoutString")
        Me.cboDatabase.DesignTimeLayout = GridEXLayout1
        Me.cboDatabase.DisplayMember = "LogicalDatabaseName"
        Me.cboDatabase.Location = New System.Drawing.Point(130, 48)
        Me.cboDatabase.Name = "cboDatabase"
        Me.cboDatabase.SelectedIndex = -1
        Me.cboDatabase.SelectedItem = Nothing
        Me.cboDatabase.Size = New System.Drawing.Size(148, 21)
        Me.cboDatabase.TabIndex = 1014
        Me.cboDatabase.ValueMember = "LogicalDatabaseName"
        '
        'LookupValueListIDFensalixField
        '
        Me.LookupValueListIDFensalixField.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LookupValueListIDFensalixField.DataBindings.Add(New System.Windows.Forms.Binding("Value", Me.FENSALIX_DataView_CriteriaExpressionBindingSource, "ValueListID", True))
        Me.LookupValueListIDFensalixField.LabelWidth = 0
        Me.LookupValueListIDFensalixField.Location = New System.Drawing.Point(130, 129)
        Me.LookupValueListIDFensalixField.Name = "LookupValueListIDFensalixField"
        Me.LookupValueListIDFensalixField.ShowFindButtonOverride = True
        Me.LookupValueListIDFensalixField.Size = New System.Drawing.Size(363, 22)
        Me.LookupValueListIDFensalixField.TabIndex = 1012
        '
        'optValueListLookup
        '
        Me.optValueListLookup.Location = New System.Drawing.Point(9, 127)
        Me.optValueListLookup.Name = "optValueListLookup"
        Me.optValueListLookup.Size = New System.Drawing.Size(117, 23)
        Me.optValueListLookup.TabIndex = 1010
        Me.optValueListLookup.Text = "Lookup Value List"
        '
        'optCriteriaTypeDefault
        '
        Me.optCriteriaTypeDefault.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.optCriteriaTypeDefault.Checked = True
        Me.optCriteriaTypeDefault.Location = New System.Drawing.Point(9, 18)
        Me.optCriteriaTypeDefault.Name = "optCriteriaTypeDefault"
        Me.optCriteriaTypeDefault.Size = New System.Drawing.Size(484, 23)
        Me.optCriteriaTypeDefault.TabIndex = 1008
        Me.optCriteriaTypeDefault.TabStop = True
        Me.optCriteriaTypeDefault.Text = "Default (From underlying data source column)"
        '
        'optDataSourceLookup
        '
        Me.optDataSourceLookup.Location = New System.Drawing.Point(9, 46)
        Me.optDataSourceLookup.Name = "optDataSourceLookup"
        Me.optDataSourceLookup.Size = New System.Drawing.Size(117, 23)
        Me.optDataSourceLookup.TabIndex = 1009
        Me.optDataSourceLookup.Text = "Data Source Lookup"
        '
        'FensalixTab1
        '
        Me.FensalixTab1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.FensalixTab1.BackColor = System.Drawing.Color.Transparent
        Me.FensalixTab1.Location = New System.Drawing.Point(7, 86)
        Me.FensalixTab1.Name = "FensalixTab1"
        Me.FensalixTab1.Size = New System.Drawing.Size(516, 431)
        Me.FensalixTab1.TabIndex = 1009
        Me.FensalixTab1.TabPages.AddRange(New Janus.Windows.UI.Tab.UITabPage() {Me.pagDetails, Me.pagLinks})
        Me.FensalixTab1.VisualStyle = Janus.Windows.UI.Tab.TabVisualStyle.Office2003
        '
        'pagDetails
        '
        Me.pagDetails.Controls.Add(Me.CopyCriteriaFromTopLevelParentReportFensalixField)
        Me.pagDetails.Controls.Add(Me.NeedToSelectJustASingleValueFensalixField)
        Me.pagDetails.Controls.Add(Me.pnlMinMaxValues)
        Me.pagDetails.Controls.Add(Me.IsRequiredFensalixField)
        Me.pagDetails.Controls.Add(Me.IsCriteriaAlsoAvailableForContextReportsFENSALIXField)
        Me.pagDetails.Controls.Add(Me.TooltipFensalixField)
        Me.pagDetails.Controls.Add(Me.grpDefaultValue)
        Me.pagDetails.Controls.Add(Me.grpCriteriaType)
        Me.pagDetails.Location = New System.Drawing.Point(1, 21)
        Me.pagDetails.Name = "pagDetails"
        Me.pagDetails.Padding = New System.Windows.Forms.Padding(3)
        Me.pagDetails.Size = New System.Drawing.Size(514, 409)
        Me.pagDetails.TabStop = True
        Me.pagDetails.Text = "Criteria Details"
        '
        'CopyCriteriaFromTopLevelParentReportFensalixField
        '
        Me.CopyCriteriaFromTopLevelParentReportFensalixField.CaptionOverride = "Copy Criteria from Top-Level Report"
        Me.CopyCriteriaFromTopLevelParentReportFensalixField.CustomDataControlTooltipTextShowIcon = True
        Me.CopyCriteriaFromTopLevelParentReportFensalixField.DataBindings.Add(New System.Windows.Forms.Binding("Value", Me.FENSALIX_DataView_CriteriaExpressionBindingSource, "CopyCriteriaFromTopLevelParentReport", True))
        Me.CopyCriteriaFromTopLevelParentReportFensalixField.LabelWidth = 200
        Me.CopyCriteriaFromTopLevelParentReportFensalixField.Location = New System.Drawing.Point(9, 80)
        Me.CopyCriteriaFromTopLevelParentReportFensalixField.Name = "CopyCriteriaFromTopLevelParentReportFensalixField"
        Me.CopyCriteriaFromTopLevelParentReportFensalixField.Size = New System.Drawing.Size(237, 21)
        Me.CopyCriteriaFromTopLevelParentReportFensalixField.TabIndex = 1020
        '
        'NeedToSelectJustASingleValueFensalixField
        '
        Me.NeedToSelectJustASingleValueFensalixField.CaptionOverride = "Single Value Only"
        Me.NeedToSelectJustASingleValueFensalixField.ColumnNameForBinding = "NeedToSelectJustASingleValue"
        Me.NeedToSelectJustASingleValueFensalixField.LabelWidth = 130
        Me.NeedToSelectJustASingleValueFensalixField.Location = New System.Drawing.Point(136, 9)
        Me.NeedToSelectJustASingleValueFensalixField.Name = "NeedToSelectJustASingleValueFensalixField"
        Me.NeedToSelectJustASingleValueFensalixField.Size = New System.Drawing.Size(149, 21)
        Me.NeedToSelectJustASingleValueFensalixField.TabIndex = 1019
        '
        'pnlMinMaxValues
        '
        Me.pnlMinMaxValues.BackColor = System.Drawing.Color.Transparent
        Me.pnlMinMaxValues.Controls.Add(Me.lblMinValues)
        Me.pnlMinMaxValues.Controls.Add(Me.Label1)
        Me.pnlMinMaxValues.Controls.Add(Me.lblMaxValues)
        Me.pnlMinMaxValues.Controls.Add(Me.txtMaxValues)
        Me.pnlMinMaxValues.Controls.Add(Me.txtMinValues)
        Me.pnlMinMaxValues.Location = New System.Drawing.Point(135, 8)
        Me.pnlMinMaxValues.Name = "pnlMinMaxValues"
        Me.pnlMinMaxValues.Size = New System.Drawing.Size(373, 24)
        Me.pnlMinMaxValues.TabIndex = 1017
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Location = New System.Drawing.Point(159, 5)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(180, 13)
        Me.Label1.TabIndex = 1016
        Me.Label1.Text = "values must be selected by the user"
        '
        'IsRequiredFensalixField
        '
        Me.IsRequiredFensalixField.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.IsRequiredFensalixField.DataBindings.Add(New System.Windows.Forms.Binding("Value", Me.FENSALIX_DataView_CriteriaExpressionBindingSource, "IsRequired", True))
        Me.IsRequiredFensalixField.LabelWidth = 96
        Me.IsRequiredFensalixField.Location = New System.Drawing.Point(9, 9)
        Me.IsRequiredFensalixField.Name = "IsRequiredFensalixField"
        Me.IsRequiredFensalixField.Size = New System.Drawing.Size(110, 21)
        Me.IsRequiredFensalixField.TabIndex = 1014
        '
        'IsCriteriaAlsoAvailableForContextReportsFENSALIXField
        '
        Me.IsCriteriaAlsoAvailableForContextReportsFENSALIXField.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.IsCriteriaAlsoAvailableForContextReportsFENSALIXField.CaptionOverride = "Is Criteria Available for Context Reports"
        Me.IsCriteriaAlsoAvailableForContextReportsFENSALIXField.ColumnNameForBinding = "IsCriteriaAlsoAvailableForContextReports"
        Me.IsCriteriaAlsoAvailableForContextReportsFENSALIXField.CustomDataControlTooltipTextShowIcon = True
        Me.IsCriteriaAlsoAvailableForContextReportsFENSALIXField.LabelWidth = 210
        Me.IsCriteriaAlsoAvailableForContextReportsFENSALIXField.Location = New System.Drawing.Point(259, 80)
        Me.IsCriteriaAlsoAvailableForContextReportsFENSALIXField.Name = "IsCriteriaAlsoAvailableForContextReportsFENSALIXField"
        Me.IsCriteriaAlsoAvailableForContextReportsFENSALIXField.Size = New System.Drawing.Size(247, 21)
        Me.IsCriteriaAlsoAvailableForContextReportsFENSALIXField.TabIndex = 1014
        '
        'TooltipFensalixField
        '
        Me.TooltipFensalixField.AllowMultiLine = True
        Me.TooltipFensalixField.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TooltipFensalixField.AutoHeight = False
        Me.TooltipFensalixField.AutoWidth = False
        Me.TooltipFensalixField.DataBindings.Add(New System.Windows.Forms.Binding("Value", Me.FENSALIX_DataView_CriteriaExpressionBindingSource, "Tooltip", True))
        Me.TooltipFensalixField.LabelWidth = 96
        Me.TooltipFensalixField.Location = New System.Drawing.Point(9, 36)
        Me.TooltipFensalixField.Name = "TooltipFensalixField"
        Me.TooltipFensalixField.Size = New System.Drawing.Size(499, 38)
        Me.TooltipFensalixField.TabIndex = 1012
        '
        'grpDefaultValue
        '
        Me.grpDefaultValue.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grpDefaultValue.BackColor = System.Drawing.Color.Transparent
        Me.grpDefaultValue.BindableValue = Nothing
        Me.grpDefaultValue.Controls.Add(Me.btnExpression)
        Me.grpDefaultValue.Controls.Add(Me.Expression2DisplayValuesFensalixField_Value)
        Me.grpDefaultValue.Controls.Add(Me.optDefaultValueNone)
        Me.grpDefaultValue.Controls.Add(Me.IsUserEditableFensalixField)
        Me.grpDefaultValue.Controls.Add(Me.Expression2DisplayValuesFensalixField_Expression)
        Me.grpDefaultValue.Controls.Add(Me.OperatorFensalixField)
        Me.grpDefaultValue.Controls.Add(Me.optDefaultValueExpression)
        Me.grpDefaultValue.Controls.Add(Me.optDefaultValuePicker)
        Me.grpDefaultValue.Controls.Add(Me.btnDefaultValue)
        Me.grpDefaultValue.Location = New System.Drawing.Point(9, 267)
        Me.grpDefaultValue.Name = "grpDefaultValue"
        Me.grpDefaultValue.Size = New System.Drawing.Size(499, 136)
        Me.grpDefaultValue.TabIndex = 1010
        Me.grpDefaultValue.Text = "Default Value for Criteria"
        '
        'btnExpression
        '
        Me.btnExpression.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnExpression.Location = New System.Drawing.Point(391, 101)
        Me.btnExpression.MaximumSize = New System.Drawing.Size(9999, 32)
        Me.btnExpression.MinimumSize = New System.Drawing.Size(0, 32)
        Me.btnExpression.Name = "btnExpression"
        Me.btnExpression.Size = New System.Drawing.Size(102, 32)
        Me.btnExpression.StandardButtonSize = EvlaVan.TorbeRel.BrivaBex.StandardButtonSize.RegularCustomWidth
        Me.btnExpression.TabIndex = 1021
        Me.btnExpression.Text = "Edit Expression..."
        Me.btnExpression.ToolTipText = "Set a Default Value using an Expression Editor"
        '
        'Expression2DisplayValuesFensalixField_Value
        '
        Me.Expression2DisplayValuesFensalixField_Value.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Expression2DisplayValuesFensalixField_Value.AutoWidth = False
        Me.Expression2DisplayValuesFensalixField_Value.CaptionOverride = "Value"
        Me.Expression2DisplayValuesFensalixField_Value.DataBindings.Add(New System.Windows.Forms.Binding("Value", Me.FENSALIX_DataView_CriteriaExpressionBindingSource, "Expression2DisplayValues", True))
        Me.Expression2DisplayValuesFensalixField_Value.IsReadOnlyOverride = True
        Me.Expression2DisplayValuesFensalixField_Value.LabelWidth = 0
        Me.Expression2DisplayValuesFensalixField_Value.Location = New System.Drawing.Point(130, 51)
        Me.Expression2DisplayValuesFensalixField_Value.Name = "Expression2DisplayValuesFensalixField_Value"
        Me.Expression2DisplayValuesFensalixField_Value.RemoveEscapingCharsForInListFilterString = True
        Me.Expression2DisplayValuesFensalixField_Value.Size = New System.Drawing.Size(255, 22)
        Me.Expression2DisplayValuesFensalixField_Value.TabIndex = 1020
        '
        'optDefaultValueNone
        '
        Me.optDefaultValueNone.Checked = True
        Me.optDefaultValueNone.Location = New System.Drawing.Point(9, 20)
        Me.optDefaultValueNone.Name = "optDefaultValueNone"
        Me.optDefaultValueNone.Size = New System.Drawing.Size(117, 23)
        Me.optDefaultValueNone.TabIndex = 1019
        Me.optDefaultValueNone.TabStop = True
        Me.optDefaultValueNone.Text = "No Default Value"
        '
        'IsUserEditableFensalixField
        '
        Me.IsUserEditableFensalixField.CustomDataControlTooltipTextShowIcon = True
        Me.IsUserEditableFensalixField.DataBindings.Add(New System.Windows.Forms.Binding("Value", Me.FENSALIX_DataView_CriteriaExpressionBindingSource, "IsUserEditable", True))
        Me.IsUserEditableFensalixField.LabelWidth = 90
        Me.IsUserEditableFensalixField.Location = New System.Drawing.Point(372, 15)
        Me.IsUserEditableFensalixField.Name = "IsUserEditableFensalixField"
        Me.IsUserEditableFensalixField.Size = New System.Drawing.Size(121, 21)
        Me.IsUserEditableFensalixField.TabIndex = 1015
        '
        'Expression2DisplayValuesFensalixField_Expression
        '
        Me.Expression2DisplayValuesFensalixField_Expression.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Expression2DisplayValuesFensalixField_Expression.AutoWidth = False
        Me.Expression2DisplayValuesFensalixField_Expression.CaptionOverride = "Value"
        Me.Expression2DisplayValuesFensalixField_Expression.DataBindings.Add(New System.Windows.Forms.Binding("Value", Me.FENSALIX_DataView_CriteriaExpressionBindingSource, "Expression2DisplayValues", True))
        Me.Expression2DisplayValuesFensalixField_Expression.IsReadOnlyOverride = True
        Me.Expression2DisplayValuesFensalixField_Expression.LabelWidth = 50
        Me.Expression2DisplayValuesFensalixField_Expression.Location = New System.Drawing.Point(130, 108)
        Me.Expression2DisplayValuesFensalixField_Expression.Name = "Expression2DisplayValuesFensalixField_Expression"
        Me.Expression2DisplayValuesFensalixField_Expression.Size = New System.Drawing.Size(255, 22)
        Me.Expression2DisplayValuesFensalixField_Expression.TabIndex = 1018
        '
        'OperatorFensalixField
        '
        Me.OperatorFensalixField.DataBindings.Add(New System.Windows.Forms.Binding("Value", Me.FENSALIX_DataView_CriteriaExpressionBindingSource, "Operator", True))
        Me.OperatorFensalixField.LabelWidth = 60
        Me.OperatorFensalixField.Location = New System.Drawing.Point(9, 108)
        Me.OperatorFensalixField.Name = "OperatorFensalixField"
        Me.OperatorFensalixField.Size = New System.Drawing.Size(117, 22)
        Me.OperatorFensalixField.TabIndex = 1017
        '
        'optDefaultValueExpression
        '
        Me.optDefaultValueExpression.Location = New System.Drawing.Point(9, 79)
        Me.optDefaultValueExpression.Name = "optDefaultValueExpression"
        Me.optDefaultValueExpression.Size = New System.Drawing.Size(288, 23)
        Me.optDefaultValueExpression.TabIndex = 1016
        Me.optDefaultValueExpression.Text = "Default Value based on an Expression or System Value"
        '
        'optDefaultValuePicker
        '
        Me.optDefaultValuePicker.Location = New System.Drawing.Point(9, 49)
        Me.optDefaultValuePicker.Name = "optDefaultValuePicker"
        Me.optDefaultValuePicker.Size = New System.Drawing.Size(117, 23)
        Me.optDefaultValuePicker.TabIndex = 1015
        Me.optDefaultValuePicker.Text = "Fixed Default Value"
        '
        'btnDefaultValue
        '
        Me.btnDefaultValue.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnDefaultValue.Location = New System.Drawing.Point(391, 46)
        Me.btnDefaultValue.MaximumSize = New System.Drawing.Size(9999, 32)
        Me.btnDefaultValue.MinimumSize = New System.Drawing.Size(0, 32)
        Me.btnDefaultValue.Name = "btnDefaultValue"
        Me.btnDefaultValue.Size = New System.Drawing.Size(102, 32)
        Me.btnDefaultValue.StandardButtonSize = EvlaVan.TorbeRel.BrivaBex.StandardButtonSize.RegularCustomWidth
        Me.btnDefaultValue.TabIndex = 1010
        Me.btnDefaultValue.Text = "Pick Value..."
        Me.btnDefaultValue.ToolTipText = "Set a Default Value using a Default Value picker"
        '
        'pagLinks
        '
        Me.pagLinks.Controls.Add(Me.grdCriteriaLinks)
        Me.pagLinks.Location = New System.Drawing.Point(1, 21)
        Me.pagLinks.Name = "pagLinks"
        Me.pagLinks.Padding = New System.Windows.Forms.Padding(3)
        Me.pagLinks.Size = New System.Drawing.Size(514, 409)
        Me.pagLinks.TabStop = True
        Me.pagLinks.Text = "Links to Other Criteria"
        '
        'grdCriteriaLinks
        '
        Me.grdCriteriaLinks.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grdCriteriaLinks.BackColor = System.Drawing.Color.Transparent
        Me.grdCriteriaLinks.BulkUpdatesCommand.IsVisible = False
        Me.grdCriteriaLinks.DisplayDataSourceOptionsCommand.IsVisible = False
        Me.grdCriteriaLinks.ExportToExcelCommand.IsVisible = False
        Me.grdCriteriaLinks.Location = New System.Drawing.Point(6, 6)
        Me.grdCriteriaLinks.Name = "grdCriteriaLinks"
        Me.grdCriteriaLinks.NewRecordCommand.DataEntryFormName = "FENSALIXReportBuilder_CriteriaLinkDetails"
        Me.grdCriteriaLinks.Size = New System.Drawing.Size(502, 397)
        Me.grdCriteriaLinks.SizeColumnstoFitGrid = True
        Me.grdCriteriaLinks.TabIndex = 0
        Me.grdCriteriaLinks.ViewDetailsCommand.DataEntryFormName = "FENSALIXReportBuilder_CriteriaLinkDetails"
        Me.grdCriteriaLinks.ViewSettingsCommand.IsVisible = False
        '
        'fldCriteriaUserOrder
        '
        Me.fldCriteriaUserOrder.CaptionOverride = "Criteria Order:"
        Me.fldCriteriaUserOrder.DataBindings.Add(New System.Windows.Forms.Binding("Value", Me.FENSALIX_DataView_CriteriaExpressionBindingSource, "CriteriaUserOrder", True))
        Me.fldCriteriaUserOrder.LabelWidth = 80
        Me.fldCriteriaUserOrder.Location = New System.Drawing.Point(394, 63)
        Me.fldCriteriaUserOrder.Name = "fldCriteriaUserOrder"
        Me.fldCriteriaUserOrder.Size = New System.Drawing.Size(122, 21)
        Me.fldCriteriaUserOrder.TabIndex = 1018
        '
        'CriteriaNameFensalixField
        '
        Me.CriteriaNameFensalixField.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CriteriaNameFensalixField.AutoWidth = False
        Me.CriteriaNameFensalixField.DataBindings.Add(New System.Windows.Forms.Binding("Value", Me.FENSALIX_DataView_CriteriaExpressionBindingSource, "CriteriaName", True))
        Me.CriteriaNameFensalixField.LabelWidth = 100
        Me.CriteriaNameFensalixField.Location = New System.Drawing.Point(13, 62)
        Me.CriteriaNameFensalixField.Name = "CriteriaNameFensalixField"
        Me.CriteriaNameFensalixField.Size = New System.Drawing.Size(375, 22)
        Me.CriteriaNameFensalixField.TabIndex = 1010
        '
        'FensalixGroupBox1
        '
        Me.FensalixGroupBox1.BindableValue = Nothing
        Me.FensalixGroupBox1.Controls.Add(Me.FensalixTooltip1)
        Me.FensalixGroupBox1.Controls.Add(Me.optColumnsCustom)
        Me.FensalixGroupBox1.Controls.Add(Me.Label3)
        Me.FensalixGroupBox1.Controls.Add(Me.FensalixAvailableColumnComboNew1)
        Me.FensalixGroupBox1.Controls.Add(Me.optColumnsReport)
        Me.FensalixGroupBox1.Controls.Add(Me.optColumnsDataSource)
        Me.FensalixGroupBox1.Location = New System.Drawing.Point(6, 0)
        Me.FensalixGroupBox1.Name = "FensalixGroupBox1"
        Me.FensalixGroupBox1.Size = New System.Drawing.Size(515, 58)
        Me.FensalixGroupBox1.TabIndex = 1014
        '
        'FensalixTooltip1
        '
        Me.FensalixTooltip1.BackColor = System.Drawing.Color.Transparent
        Me.FensalixTooltip1.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.FensalixTooltip1.HelpTopicURL = "d42f43c3-9bce-47fa-9bb4-8fe2630dc1be"
        Me.FensalixTooltip1.Location = New System.Drawing.Point(394, 11)
        Me.FensalixTooltip1.MaximumSize = New System.Drawing.Size(18, 18)
        Me.FensalixTooltip1.MinimumSize = New System.Drawing.Size(18, 18)
        Me.FensalixTooltip1.Name = "FensalixTooltip1"
        Me.FensalixTooltip1.Size = New System.Drawing.Size(18, 18)
        Me.FensalixTooltip1.TabIndex = 1020
        Me.FensalixTooltip1.Tooltip = resources.GetString("FensalixTooltip1.Tooltip")
        '
        'optColumnsCustom
        '
        Me.optColumnsCustom.AutoSize = True
        Me.optColumnsCustom.Location = New System.Drawing.Point(295, 10)
        Me.optColumnsCustom.Name = "optColumnsCustom"
        Me.optColumnsCustom.Size = New System.Drawing.Size(95, 18)
        Me.optColumnsCustom.TabIndex = 1019
        Me.optColumnsCustom.Text = "Custom Criteria"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(7, 36)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(46, 13)
        Me.Label3.TabIndex = 1018
        Me.Label3.Text = "Column:"
        '
        'FensalixAvailableColumnComboNew1
        '
        Me.FensalixAvailableColumnComboNew1.AcceptsReturn = True
        Me.FensalixAvailableColumnComboNew1.AcceptsTab = True
        Me.FensalixAvailableColumnComboNew1.AllowLinkedDataSources = False
        Me.FensalixAvailableColumnComboNew1.ButtonStyle = Janus.Windows.GridEX.EditControls.EditButtonStyle.Ellipsis
        Me.FensalixAvailableColumnComboNew1.Location = New System.Drawing.Point(107, 32)
        Me.FensalixAvailableColumnComboNew1.Name = "FensalixAvailableColumnComboNew1"
        Me.FensalixAvailableColumnComboNew1.SelectedLink = Nothing
        Me.FensalixAvailableColumnComboNew1.Size = New System.Drawing.Size(402, 21)
        Me.FensalixAvailableColumnComboNew1.TabIndex = 1016
        '
        'optColumnsReport
        '
        Me.optColumnsReport.AutoSize = True
        Me.optColumnsReport.Location = New System.Drawing.Point(161, 10)
        Me.optColumnsReport.Name = "optColumnsReport"
        Me.optColumnsReport.Size = New System.Drawing.Size(119, 18)
        Me.optColumnsReport.TabIndex = 1015
        Me.optColumnsReport.Text = "Report Column Filter"
        '
        'optColumnsDataSource
        '
        Me.optColumnsDataSource.AutoSize = True
        Me.optColumnsDataSource.Checked = True
        Me.optColumnsDataSource.Location = New System.Drawing.Point(7, 10)
        Me.optColumnsDataSource.Name = "optColumnsDataSource"
        Me.optColumnsDataSource.Size = New System.Drawing.Size(145, 18)
        Me.optColumnsDataSource.TabIndex = 1014
        Me.optColumnsDataSource.TabStop = True
        Me.optColumnsDataSource.Text = "Data Source Column Filter"
        '
        'FENSALIXReportBuilder_CriteriaDetails
        '
        Me.AddAnotherCommand.IsVisible = False
        Me.AllowFeatureUsageLogging = False
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(529, 561)
        Me.ContextType = EvlaVan.TorbeRel.BrivaBex.ContextType.IgnoreMeImNotHere
        Me.Controls.Add(Me.fldCriteriaUserOrder)
        Me.Controls.Add(Me.FensalixGroupBox1)
        Me.Controls.Add(Me.CriteriaNameFensalixField)
        Me.Controls.Add(Me.FensalixTab1)
        Me.DisplayFullAuditDetails = EvlaVan.TorbeRel.VallaDor.FullAuditDetails.Auto
        Me.Name = "FENSALIXReportBuilder_CriteriaDetails"
        Me.ShowDetailsToolbar = True
        Me.Text = "Criteria Details"
        Me.Controls.SetChildIndex(Me.FensalixTab1, 0)
        Me.Controls.SetChildIndex(Me.DetailsToolbar, 0)
        Me.Controls.SetChildIndex(Me.CriteriaNameFensalixField, 0)
        Me.Controls.SetChildIndex(Me.FensalixGroupBox1, 0)
        Me.Controls.SetChildIndex(Me.fldCriteriaUserOrder, 0)
        CType(Me.FENSALIX_DataView_CriteriaExpressionBindingSource, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grpCriteriaType, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpCriteriaType.ResumeLayout(False)
        Me.grpCriteriaType.PerformLayout()
        CType(Me.cboDatabase, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.FensalixTab1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.FensalixTab1.ResumeLayout(False)
        Me.pagDetails.ResumeLayout(False)
        Me.pnlMinMaxValues.ResumeLayout(False)
        Me.pnlMinMaxValues.PerformLayout()
        CType(Me.grpDefaultValue, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpDefaultValue.ResumeLayout(False)
        Me.pagLinks.ResumeLayout(False)
        CType(Me.FensalixGroupBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.FensalixGroupBox1.ResumeLayout(False)
        Me.FensalixGroupBox1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Protected WithEvents FENSALIX_DataView_CriteriaExpressionBindingSource As System.Windows.Forms.BindingSource
    Protected WithEvents txtMinValues As FENSALIXIntegerUpDown
    Protected WithEvents txtMaxValues As FENSALIXIntegerUpDown
    Protected WithEvents grpCriteriaType As FENSALIXGroupBox
    Protected WithEvents optValueListLookup As FENSALIXRadioButton
    Protected WithEvents optCriteriaTypeDefault As FENSALIXRadioButton
    Protected WithEvents optDataSourceLookup As FENSALIXRadioButton
    Protected WithEvents lblMinValues As Label
    Protected WithEvents lblMaxValues As Label
    Protected WithEvents LookupValueListIDFensalixField As FENSALIXField
    Protected WithEvents FensalixTab1 As FENSALIXTab
    Protected WithEvents pagDetails As Janus.Windows.UI.Tab.UITabPage
    Protected WithEvents pagLinks As Janus.Windows.UI.Tab.UITabPage
    Protected WithEvents CriteriaNameFensalixField As FENSALIXField
    Protected WithEvents grdCriteriaLinks As FENSALIXWinDataGrid
    Protected WithEvents grpDefaultValue As FENSALIXGroupBox
    Protected WithEvents btnDefaultValue As FENSALIXButton
    Protected WithEvents optDefaultValueExpression As FENSALIXRadioButton
    Protected WithEvents optDefaultValuePicker As FENSALIXRadioButton
    Protected WithEvents Expression2DisplayValuesFensalixField_Expression As FENSALIXField
    Protected WithEvents OperatorFensalixField As FENSALIXField
    Protected WithEvents TooltipFensalixField As FENSALIXField
    Protected WithEvents IsRequiredFensalixField As FENSALIXField
    Protected WithEvents IsCriteriaAlsoAvailableForContextReportsFENSALIXField As FENSALIXField
    Protected WithEvents optDefaultValueNone As FENSALIXRadioButton
    Protected WithEvents IsUserEditableFensalixField As FENSALIXField
    Protected WithEvents btnExpression As FENSALIXButton
    Protected WithEvents Expression2DisplayValuesFensalixField_Value As FENSALIXField
    Protected WithEvents Label1 As Label
    Protected WithEvents pnlMinMaxValues As Panel
    Protected WithEvents cboDatabase As Janus.Windows.GridEX.EditControls.MultiColumnCombo
    Protected WithEvents cboLookupDataSource As FENSALIXMultiColumnComboSearchable
    Protected WithEvents cboLookupDataSourceColumnName As FENSALIXMultiColumnComboSearchable
    Protected WithEvents lblLookupColumn As Label
    Protected WithEvents fldCriteriaUserOrder As FENSALIXField
    Protected WithEvents FensalixGroupBox1 As FENSALIXGroupBox
    Protected WithEvents optColumnsReport As FENSALIXRadioButton
    Protected WithEvents optColumnsDataSource As FENSALIXRadioButton
    Protected WithEvents LookupFilterDataViewIDFensalixField As FENSALIXField
    Protected WithEvents Label3 As Label
    Public WithEvents FensalixAvailableColumnComboNew1 As FENSALIXAvailableColumnComboNew
    Protected WithEvents optColumnsCustom As FENSALIXRadioButton
    Protected WithEvents CustomCriteriaTypeFensalixField As FENSALIXField
    Protected WithEvents FensalixTooltip1 As FENSALIXTooltip
    Protected WithEvents NeedToSelectJustASingleValueFensalixField As FENSALIXField
    Protected WithEvents CopyCriteriaFromTopLevelParentReportFensalixField As FENSALIXField
End Class
