#Disable Warning BC42105 ' Function doesn't return a value on all code paths
#Disable Warning BC42105 ' Function doesn't return a value on all code paths
#Disable Warning BC42105 ' Function doesn't return a value on all code paths

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FENSALIXDataSourceColumnDetailsForm
    Inherits CCCbaseDetailsForm(Of VallaDor.CCC_DataSource_ColumnRow, VallaDor.DataSourceAndCodeDataSet)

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
        Dim UiComboBoxItem1 As Janus.Windows.EditControls.UIComboBoxItem = New Janus.Windows.EditControls.UIComboBoxItem()
        Dim UiComboBoxItem2 As Janus.Windows.EditControls.UIComboBoxItem = New Janus.Windows.EditControls.UIComboBoxItem()
        Dim UiComboBoxItem3 As Janus.Windows.EditControls.UIComboBoxItem = New Janus.Windows.EditControls.UIComboBoxItem()
        Dim UiComboBoxItem4 As Janus.Windows.EditControls.UIComboBoxItem = New Janus.Windows.EditControls.UIComboBoxItem()
        Dim UiComboBoxItem5 As Janus.Windows.EditControls.UIComboBoxItem = New Janus.Windows.EditControls.UIComboBoxItem()
        Dim UiComboBoxItem6 As Janus.Windows.EditControls.UIComboBoxItem = New Janus.Windows.EditControls.UIComboBoxItem()
        Dim UiComboBoxItem7 As Janus.Windows.EditControls.UIComboBoxItem = New Janus.Windows.EditControls.UIComboBoxItem()
        Dim UiComboBoxItem8 As Janus.Windows.EditControls.UIComboBoxItem = New Janus.Windows.EditControls.UIComboBoxItem()
        Dim UiComboBoxItem9 As Janus.Windows.EditControls.UIComboBoxItem = New Janus.Windows.EditControls.UIComboBoxItem()
        Dim UiComboBoxItem10 As Janus.Windows.EditControls.UIComboBoxItem = New Janus.Windows.EditControls.UIComboBoxItem()
        Dim UiComboBoxItem11 As Janus.Windows.EditControls.UIComboBoxItem = New Janus.Windows.EditControls.UIComboBoxItem()
        Dim UiComboBoxItem12 As Janus.Windows.EditControls.UIComboBoxItem = New Janus.Windows.EditControls.UIComboBoxItem()
        Dim UiComboBoxItem13 As Janus.Windows.EditControls.UIComboBoxItem = New Janus.Windows.EditControls.UIComboBoxItem()
        Dim UiComboBoxItem14 As Janus.Windows.EditControls.UIComboBoxItem = New Janus.Windows.EditControls.UIComboBoxItem()
        Dim UiComboBoxItem15 As Janus.Windows.EditControls.UIComboBoxItem = New Janus.Windows.EditControls.UIComboBoxItem()
        Dim UiComboBoxItem16 As Janus.Windows.EditControls.UIComboBoxItem = New Janus.Windows.EditControls.UIComboBoxItem()
        Dim UiComboBoxItem17 As Janus.Windows.EditControls.UIComboBoxItem = New Janus.Windows.EditControls.UIComboBoxItem()
        Dim UiComboBoxItem18 As Janus.Windows.EditControls.UIComboBoxItem = New Janus.Windows.EditControls.UIComboBoxItem()
        Dim UiComboBoxItem19 As Janus.Windows.EditControls.UIComboBoxItem = New Janus.Windows.EditControls.UIComboBoxItem()
        Dim UiComboBoxItem20 As Janus.Windows.EditControls.UIComboBoxItem = New Janus.Windows.EditControls.UIComboBoxItem()
        Dim UiComboBoxItem21 As Janus.Windows.EditControls.UIComboBoxItem = New Janus.Windows.EditControls.UIComboBoxItem()
        Dim UiComboBoxItem22 As Janus.Windows.EditControls.UIComboBoxItem = New Janus.Windows.EditControls.UIComboBoxItem()
        Dim UiComboBoxItem23 As Janus.Windows.EditControls.UIComboBoxItem = New Janus.Windows.EditControls.UIComboBoxItem()
        Dim UiComboBoxItem24 As Janus.Windows.EditControls.UIComboBoxItem = New Janus.Windows.EditControls.UIComboBoxItem()
        Dim UiComboBoxItem25 As Janus.Windows.EditControls.UIComboBoxItem = New Janus.Windows.EditControls.UIComboBoxItem()
        Dim UiComboBoxItem26 As Janus.Windows.EditControls.UIComboBoxItem = New Janus.Windows.EditControls.UIComboBoxItem()
        Dim UiComboBoxItem27 As Janus.Windows.EditControls.UIComboBoxItem = New Janus.Windows.EditControls.UIComboBoxItem()
        Dim UiComboBoxItem28 As Janus.Windows.EditControls.UIComboBoxItem = New Janus.Windows.EditControls.UIComboBoxItem()
        CodeDataTypeLabel = New Label()
        lblUICodeDataType = New Label()
        FENSALIX_DataSource_ColumnDataTableBindingSource = New BindingSource(components)
        UiTab1 = New FENSALIXTab()
        UiTabPage1 = New Janus.Windows.UI.Tab.UITabPage()
        fldDBColumnType = New FENSALIXField()
        Label1 = New Label()
        LookupMicroServiceFensalixField = New FENSALIXField()
        fldExcludeInMySQL = New FENSALIXField()
        lblByteArrayFieldType = New Label()
        cboByteArrayFieldType = New Janus.Windows.EditControls.UIComboBox()
        LoadColumnWhenEditingDataFensalixField = New FENSALIXField()
        fldPermissions = New FENSALIXField()
        btnRefreshCaption = New FENSALIXButton()
        fldRangeMaxValue = New FENSALIXField()
        FensalixColumnLookupControls1 = New FENSALIXColumnLookupControls()
        fldRangeMinValue = New FENSALIXField()
        FensalixColumnTypeControls1 = New FENSALIXColumnTypeControls()
        fldBulkUpdateAvailability = New FENSALIXField()
        IsCompressedFensalixField = New FENSALIXField()
        AlternativeCaptionFENSALIXField = New FENSALIXField()
        IsUnicodeStringFENSALIXField = New FENSALIXField()
        cboUICodeDataType = New Janus.Windows.EditControls.UIComboBox()
        SupportsSpellCheckingFENSALIXField = New FENSALIXField()
        ShouldTruncateTextFENSALIXField = New FENSALIXField()
        IsReadOnlyFENSALIXField = New FENSALIXField()
        IsHiddenFieldFENSALIXField = New FENSALIXField()
        DefaultValueFENSALIXField = New FENSALIXField()
        MaxTextLengthFENSALIXField = New FENSALIXField()
        EnumNameFENSALIXField = New FENSALIXField()
        DateTimeOptionsFENSALIXField = New FENSALIXField()
        CanExpandFieldWidthFENSALIXField = New FENSALIXField()
        cboCodeDataType = New Janus.Windows.EditControls.UIComboBox()
        DefaultFieldOrderFENSALIXField = New FENSALIXField()
        FieldWidthFensalixField = New FENSALIXField()
        IsDescriptionColumnFensalixField = New FENSALIXField()
        ShouldShowByDefaultFENSALIXField = New FENSALIXField()
        IsVisibleFENSALIXField = New FENSALIXField()
        fldCaption = New FENSALIXField()
        fldDataSourceColumnName = New FENSALIXField()
        UiTabPage2 = New Janus.Windows.UI.Tab.UITabPage()
        FensalixColumnFormatControls1 = New FENSALIXColumnFormatControls()
        UiTabPage3 = New Janus.Windows.UI.Tab.UITabPage()
        FensalixField1 = New FENSALIXField()
        Label11 = New Label()
        DescriptiveTextFENSALIXField = New FENSALIXField()
        pgAdvanced = New Janus.Windows.UI.Tab.UITabPage()
        fldUseOfflineOrOnlineData = New FENSALIXField()
        FensalixRegExValidationPanel1 = New FENSALIXRegExValidationPanel()
        FeatureFlagFensalixField = New FENSALIXField()
        CType(FENSALIX_DataSource_ColumnDataTableBindingSource, ComponentModel.ISupportInitialize).BeginInit()
        CType(UiTab1, ComponentModel.ISupportInitialize).BeginInit()
        UiTab1.SuspendLayout()
        UiTabPage1.SuspendLayout()
        UiTabPage2.SuspendLayout()
        UiTabPage3.SuspendLayout()
        pgAdvanced.SuspendLayout()
        SuspendLayout()
        ' 
        ' DetailsToolbar
        ' 
        DetailsToolbar.Location = New Point(3, 608)
        DetailsToolbar.Size = New Size(526, 38)
        DetailsToolbar.TabIndex = 0
        ' 
        ' CodeDataTypeLabel
        ' 
        CodeDataTypeLabel.AutoSize = True
        CodeDataTypeLabel.BackColor = Color.Transparent
        CodeDataTypeLabel.Font = New Font("Tahoma", 8.25F, FontStyle.Bold, GraphicsUnit.Point, CByte(0))
        CodeDataTypeLabel.Location = New Point(6, 357)
        CodeDataTypeLabel.Name = "CodeDataTypeLabel"
        CodeDataTypeLabel.Size = New Size(99, 13)
        CodeDataTypeLabel.TabIndex = 17
        CodeDataTypeLabel.Text = "Code Data Type:"
        ' 
        ' lblUICodeDataType
        ' 
        lblUICodeDataType.AutoSize = True
        lblUICodeDataType.BackColor = Color.Transparent
        lblUICodeDataType.Location = New Point(6, 382)
        lblUICodeDataType.Name = "lblUICodeDataType"
        lblUICodeDataType.Size = New Size(103, 13)
        lblUICodeDataType.TabIndex = 20
        lblUICodeDataType.Text = "UI Code Data Type:"
        ' 
        ' FENSALIX_DataSource_ColumnDataTableBindingSource
        ' 
        FENSALIX_DataSource_ColumnDataTableBindingSource.DataSource = GetType(VallaDor.CCC_DataSource_ColumnDataTable)
        ' 
        ' UiTab1
        ' 
        UiTab1.Anchor = AnchorStyles.Top Or AnchorStyles.Bottom Or AnchorStyles.Left Or AnchorStyles.Right
        UiTab1.BackColor = Color.Transparent
        UiTab1.Location = New Point(4, 1)
        UiTab1.Name = "UiTab1"
        UiTab1.Size = New Size(524, 604)
        UiTab1.TabIndex = 0
        UiTab1.TabPages.AddRange(New Janus.Windows.UI.Tab.UITabPage() {UiTabPage1, UiTabPage2, UiTabPage3, pgAdvanced})
        UiTab1.VisualStyle = Janus.Windows.UI.Tab.TabVisualStyle.VS2005
        ' 
        ' UiTabPage1
        ' 
        UiTabPage1.Controls.Add(fldDBColumnType)
        UiTabPage1.Controls.Add(Label1)
        UiTabPage1.Controls.Add(LookupMicroServiceFensalixField)
        UiTabPage1.Controls.Add(fldExcludeInMySQL)
        UiTabPage1.Controls.Add(lblByteArrayFieldType)
        UiTabPage1.Controls.Add(cboByteArrayFieldType)
        UiTabPage1.Controls.Add(LoadColumnWhenEditingDataFensalixField)
        UiTabPage1.Controls.Add(fldPermissions)
        UiTabPage1.Controls.Add(btnRefreshCaption)
        UiTabPage1.Controls.Add(fldRangeMaxValue)
        UiTabPage1.Controls.Add(FensalixColumnLookupControls1)
        UiTabPage1.Controls.Add(fldRangeMinValue)
        UiTabPage1.Controls.Add(FensalixColumnTypeControls1)
        UiTabPage1.Controls.Add(fldBulkUpdateAvailability)
        UiTabPage1.Controls.Add(IsCompressedFensalixField)
        UiTabPage1.Controls.Add(AlternativeCaptionFENSALIXField)
        UiTabPage1.Controls.Add(IsUnicodeStringFENSALIXField)
        UiTabPage1.Controls.Add(lblUICodeDataType)
        UiTabPage1.Controls.Add(cboUICodeDataType)
        UiTabPage1.Controls.Add(SupportsSpellCheckingFENSALIXField)
        UiTabPage1.Controls.Add(ShouldTruncateTextFENSALIXField)
        UiTabPage1.Controls.Add(IsReadOnlyFENSALIXField)
        UiTabPage1.Controls.Add(IsHiddenFieldFENSALIXField)
        UiTabPage1.Controls.Add(DefaultValueFENSALIXField)
        UiTabPage1.Controls.Add(MaxTextLengthFENSALIXField)
        UiTabPage1.Controls.Add(EnumNameFENSALIXField)
        UiTabPage1.Controls.Add(DateTimeOptionsFENSALIXField)
        UiTabPage1.Controls.Add(CanExpandFieldWidthFENSALIXField)
        UiTabPage1.Controls.Add(CodeDataTypeLabel)
        UiTabPage1.Controls.Add(cboCodeDataType)
        UiTabPage1.Controls.Add(DefaultFieldOrderFENSALIXField)
        UiTabPage1.Controls.Add(FieldWidthFensalixField)
        UiTabPage1.Controls.Add(IsDescriptionColumnFensalixField)
        UiTabPage1.Controls.Add(ShouldShowByDefaultFENSALIXField)
        UiTabPage1.Controls.Add(IsVisibleFENSALIXField)
        UiTabPage1.Controls.Add(fldCaption)
        UiTabPage1.Controls.Add(fldDataSourceColumnName)
        UiTabPage1.Location = New Point(1, 21)
        UiTabPage1.Name = "UiTabPage1"
        UiTabPage1.Padding = New Padding(3)
        UiTabPage1.Size = New Size(522, 582)
        UiTabPage1.TabStop = True
        UiTabPage1.Text = "Column Details"
        ' 
        ' fldDBColumnType
        ' 
        fldDBColumnType.AutoWidth = False
        fldDBColumnType.DataBindings.Add(New Binding("Value", FENSALIX_DataSource_ColumnDataTableBindingSource, "DBColumnType", True))
        fldDBColumnType.Font = New Font("Tahoma", 8.25F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        fldDBColumnType.LabelWidth = 100
        fldDBColumnType.Location = New Point(6, 132)
        fldDBColumnType.Name = "fldDBColumnType"
        fldDBColumnType.Size = New Size(188, 23)
        fldDBColumnType.TabIndex = 41
        ' 
        ' Label1
        ' 
        Label1.AutoSize = True
        Label1.Location = New Point(387, 516)
        Label1.Name = "Label1"
        Label1.Size = New Size(124, 13)
        Label1.TabIndex = 40
        Label1.Text = "Microservice for Lookup:"
        ' 
        ' LookupMicroServiceFensalixField
        ' 
        LookupMicroServiceFensalixField.AutoWidth = False
        LookupMicroServiceFensalixField.ColumnNameForBinding = "LookupMicroService"
        LookupMicroServiceFensalixField.Font = New Font("Tahoma", 8.25F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        LookupMicroServiceFensalixField.LabelWidth = 0
        LookupMicroServiceFensalixField.Location = New Point(385, 531)
        LookupMicroServiceFensalixField.Name = "LookupMicroServiceFensalixField"
        LookupMicroServiceFensalixField.ShowLabel = False
        LookupMicroServiceFensalixField.Size = New Size(128, 21)
        LookupMicroServiceFensalixField.TabIndex = 39
        ' 
        ' fldExcludeInMySQL
        ' 
        fldExcludeInMySQL.AutoWidth = False
        fldExcludeInMySQL.DataBindings.Add(New Binding("Value", FENSALIX_DataSource_ColumnDataTableBindingSource, "ExcludeInMySQL", True))
        fldExcludeInMySQL.Font = New Font("Tahoma", 8.25F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        fldExcludeInMySQL.LabelWidth = 110
        fldExcludeInMySQL.Location = New Point(195, 135)
        fldExcludeInMySQL.Name = "fldExcludeInMySQL"
        fldExcludeInMySQL.Size = New Size(129, 20)
        fldExcludeInMySQL.TabIndex = 38
        ' 
        ' lblByteArrayFieldType
        ' 
        lblByteArrayFieldType.AutoSize = True
        lblByteArrayFieldType.BackColor = Color.Transparent
        lblByteArrayFieldType.Font = New Font("Tahoma", 8.25F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        lblByteArrayFieldType.Location = New Point(6, 408)
        lblByteArrayFieldType.Name = "lblByteArrayFieldType"
        lblByteArrayFieldType.Size = New Size(109, 13)
        lblByteArrayFieldType.TabIndex = 35
        lblByteArrayFieldType.Text = "ByteArrayFieldType :"
        ' 
        ' cboByteArrayFieldType
        ' 
        cboByteArrayFieldType.ComboStyle = Janus.Windows.EditControls.ComboStyle.DropDownList
        cboByteArrayFieldType.DataBindings.Add(New Binding("SelectedValue", FENSALIX_DataSource_ColumnDataTableBindingSource, "ByteArrayFieldType", True))
        UiComboBoxItem1.FormatStyle.Alpha = 0
        UiComboBoxItem1.IsSeparator = False
        UiComboBoxItem1.Text = "Image"
        UiComboBoxItem1.Value = "0"
        UiComboBoxItem2.FormatStyle.Alpha = 0
        UiComboBoxItem2.IsSeparator = False
        UiComboBoxItem2.Text = "File"
        UiComboBoxItem2.Value = "1"
        UiComboBoxItem3.FormatStyle.Alpha = 0
        UiComboBoxItem3.IsSeparator = False
        UiComboBoxItem3.Text = "Other"
        UiComboBoxItem3.Value = "2"
        cboByteArrayFieldType.Items.AddRange(New Janus.Windows.EditControls.UIComboBoxItem() {UiComboBoxItem1, UiComboBoxItem2, UiComboBoxItem3})
        cboByteArrayFieldType.Location = New Point(126, 403)
        cboByteArrayFieldType.Name = "cboByteArrayFieldType"
        cboByteArrayFieldType.Size = New Size(163, 21)
        cboByteArrayFieldType.TabIndex = 36
        ' 
        ' LoadColumnWhenEditingDataFensalixField
        ' 
        LoadColumnWhenEditingDataFensalixField.CaptionOverride = "Load when edit?"
        LoadColumnWhenEditingDataFensalixField.ControlTypeOverride = EvlaVan.TorbeRel.VallaDor.FENSALIXFieldType.cboDropDownList
        LoadColumnWhenEditingDataFensalixField.DataBindings.Add(New Binding("Value", FENSALIX_DataSource_ColumnDataTableBindingSource, "LoadColumnWhenEditingData", True))
        LoadColumnWhenEditingDataFensalixField.Font = New Font("Tahoma", 8.25F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        LoadColumnWhenEditingDataFensalixField.LabelWidth = 100
        LoadColumnWhenEditingDataFensalixField.Location = New Point(345, 351)
        LoadColumnWhenEditingDataFensalixField.Name = "LoadColumnWhenEditingDataFensalixField"
        LoadColumnWhenEditingDataFensalixField.Size = New Size(168, 22)
        LoadColumnWhenEditingDataFensalixField.TabIndex = 9
        ' 
        ' fldPermissions
        ' 
        fldPermissions.CaptionOverride = "Permissions"
        fldPermissions.ControlTypeOverride = EvlaVan.TorbeRel.VallaDor.FENSALIXFieldType.cboDropDownList
        fldPermissions.DataBindings.Add(New Binding("Value", FENSALIX_DataSource_ColumnDataTableBindingSource, "AllowPermissions", True))
        fldPermissions.Font = New Font("Tahoma", 8.25F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        fldPermissions.IsRequiredFieldOverride = True
        fldPermissions.LabelWidth = 95
        fldPermissions.Location = New Point(340, 134)
        fldPermissions.Name = "fldPermissions"
        fldPermissions.Size = New Size(173, 21)
        fldPermissions.TabIndex = 15
        ' 
        ' btnRefreshCaption
        ' 
        btnRefreshCaption.Anchor = AnchorStyles.Top Or AnchorStyles.Right
        btnRefreshCaption.Location = New Point(489, 30)
        btnRefreshCaption.Name = "btnRefreshCaption"
        btnRefreshCaption.Size = New Size(24, 21)
        btnRefreshCaption.StandardButtonSize = EvlaVan.TorbeRel.BrivaBex.StandardButtonSize.Custom
        btnRefreshCaption.TabIndex = 34
        btnRefreshCaption.ToolTipText = "Updates the Column Name, Main Caption and the Details Form Caption based on the c" &
    "urrent settings for the linked column (if applicable) and Column Name/Main Capti" &
    "on"
        ' 
        ' fldRangeMaxValue
        ' 
        fldRangeMaxValue.AutoWidth = False
        fldRangeMaxValue.DataBindings.Add(New Binding("Value", FENSALIX_DataSource_ColumnDataTableBindingSource, "RangeMaxValue", True))
        fldRangeMaxValue.Font = New Font("Tahoma", 8.25F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        fldRangeMaxValue.LabelWidth = 100
        fldRangeMaxValue.Location = New Point(345, 477)
        fldRangeMaxValue.Name = "fldRangeMaxValue"
        fldRangeMaxValue.Size = New Size(171, 21)
        fldRangeMaxValue.TabIndex = 32
        ' 
        ' FensalixColumnLookupControls1
        ' 
        FensalixColumnLookupControls1.BackColor = Color.Transparent
        FensalixColumnLookupControls1.Location = New Point(3, 478)
        FensalixColumnLookupControls1.Margin = New Padding(4)
        FensalixColumnLookupControls1.Name = "FensalixColumnLookupControls1"
        FensalixColumnLookupControls1.Size = New Size(376, 101)
        FensalixColumnLookupControls1.TabIndex = 33
        ' 
        ' fldRangeMinValue
        ' 
        fldRangeMinValue.AutoWidth = False
        fldRangeMinValue.DataBindings.Add(New Binding("Value", FENSALIX_DataSource_ColumnDataTableBindingSource, "RangeMinValue", True))
        fldRangeMinValue.Font = New Font("Tahoma", 8.25F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        fldRangeMinValue.LabelWidth = 100
        fldRangeMinValue.Location = New Point(345, 452)
        fldRangeMinValue.Name = "fldRangeMinValue"
        fldRangeMinValue.Size = New Size(171, 21)
        fldRangeMinValue.TabIndex = 30
        ' 
        ' FensalixColumnTypeControls1
        ' 
        FensalixColumnTypeControls1.AllowCustomSQLLinks = True
        FensalixColumnTypeControls1.BackColor = Color.Transparent
        FensalixColumnTypeControls1.Location = New Point(5, 155)
        FensalixColumnTypeControls1.Margin = New Padding(4)
        FensalixColumnTypeControls1.Name = "FensalixColumnTypeControls1"
        FensalixColumnTypeControls1.Size = New Size(508, 192)
        FensalixColumnTypeControls1.TabIndex = 16
        ' 
        ' fldBulkUpdateAvailability
        ' 
        fldBulkUpdateAvailability.CaptionOverride = "Bulk Updates"
        fldBulkUpdateAvailability.ControlTypeOverride = EvlaVan.TorbeRel.VallaDor.FENSALIXFieldType.cboDropDownList
        fldBulkUpdateAvailability.DataBindings.Add(New Binding("Value", FENSALIX_DataSource_ColumnDataTableBindingSource, "ColumnBulkUpdateAvailability", True))
        fldBulkUpdateAvailability.Font = New Font("Tahoma", 8.25F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        fldBulkUpdateAvailability.IsRequiredFieldOverride = True
        fldBulkUpdateAvailability.LabelWidth = 95
        fldBulkUpdateAvailability.Location = New Point(340, 108)
        fldBulkUpdateAvailability.Name = "fldBulkUpdateAvailability"
        fldBulkUpdateAvailability.Size = New Size(173, 21)
        fldBulkUpdateAvailability.TabIndex = 14
        ' 
        ' IsCompressedFensalixField
        ' 
        IsCompressedFensalixField.DataBindings.Add(New Binding("Value", FENSALIX_DataSource_ColumnDataTableBindingSource, "IsCompressed", True))
        IsCompressedFensalixField.Font = New Font("Tahoma", 8.25F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        IsCompressedFensalixField.LabelWidth = 100
        IsCompressedFensalixField.Location = New Point(345, 400)
        IsCompressedFensalixField.Name = "IsCompressedFensalixField"
        IsCompressedFensalixField.Size = New Size(138, 21)
        IsCompressedFensalixField.TabIndex = 25
        ' 
        ' AlternativeCaptionFENSALIXField
        ' 
        AlternativeCaptionFENSALIXField.Anchor = AnchorStyles.Top Or AnchorStyles.Left Or AnchorStyles.Right
        AlternativeCaptionFENSALIXField.AutoWidth = False
        AlternativeCaptionFENSALIXField.CaptionOverride = "Details Caption"
        AlternativeCaptionFENSALIXField.DataBindings.Add(New Binding("Value", FENSALIX_DataSource_ColumnDataTableBindingSource, "AlternativeCaption", True))
        AlternativeCaptionFENSALIXField.Font = New Font("Tahoma", 8.25F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        AlternativeCaptionFENSALIXField.LabelWidth = 100
        AlternativeCaptionFENSALIXField.Location = New Point(6, 55)
        AlternativeCaptionFENSALIXField.Name = "AlternativeCaptionFENSALIXField"
        AlternativeCaptionFENSALIXField.Size = New Size(507, 21)
        AlternativeCaptionFENSALIXField.SpellCheckingOverride = True
        AlternativeCaptionFENSALIXField.TabIndex = 3
        ' 
        ' IsUnicodeStringFENSALIXField
        ' 
        IsUnicodeStringFENSALIXField.DataBindings.Add(New Binding("Value", FENSALIX_DataSource_ColumnDataTableBindingSource, "IsUnicodeString", True))
        IsUnicodeStringFENSALIXField.Font = New Font("Tahoma", 8.25F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        IsUnicodeStringFENSALIXField.LabelWidth = 100
        IsUnicodeStringFENSALIXField.Location = New Point(345, 375)
        IsUnicodeStringFENSALIXField.Name = "IsUnicodeStringFENSALIXField"
        IsUnicodeStringFENSALIXField.Size = New Size(138, 21)
        IsUnicodeStringFENSALIXField.TabIndex = 22
        ' 
        ' cboUICodeDataType
        ' 
        cboUICodeDataType.ComboStyle = Janus.Windows.EditControls.ComboStyle.DropDownList
        cboUICodeDataType.DataBindings.Add(New Binding("SelectedValue", FENSALIX_DataSource_ColumnDataTableBindingSource, "UICodeDataType", True))
        UiComboBoxItem4.FormatStyle.Alpha = 0
        UiComboBoxItem4.IsSeparator = False
        UiComboBoxItem4.Text = "System.String"
        UiComboBoxItem4.Value = "System.String"
        UiComboBoxItem5.FormatStyle.Alpha = 0
        UiComboBoxItem5.IsSeparator = False
        UiComboBoxItem5.Text = "System.Byte"
        UiComboBoxItem5.Value = "System.Byte"
        UiComboBoxItem6.FormatStyle.Alpha = 0
        UiComboBoxItem6.IsSeparator = False
        UiComboBoxItem6.Text = "System.Int16 (Short)"
        UiComboBoxItem6.Value = "System.Int16"
        UiComboBoxItem7.FormatStyle.Alpha = 0
        UiComboBoxItem7.IsSeparator = False
        UiComboBoxItem7.Text = "System.Int32 (Integer)"
        UiComboBoxItem7.Value = "System.Int32"
        UiComboBoxItem8.FormatStyle.Alpha = 0
        UiComboBoxItem8.IsSeparator = False
        UiComboBoxItem8.Text = "System.Int64 (Long)"
        UiComboBoxItem8.Value = "System.Int64"
        UiComboBoxItem9.FormatStyle.Alpha = 0
        UiComboBoxItem9.IsSeparator = False
        UiComboBoxItem9.Text = "System.Guid"
        UiComboBoxItem9.Value = "System.Guid"
        UiComboBoxItem10.FormatStyle.Alpha = 0
        UiComboBoxItem10.IsSeparator = False
        UiComboBoxItem10.Text = "System.DateTime"
        UiComboBoxItem10.Value = "System.DateTime"
        UiComboBoxItem11.FormatStyle.Alpha = 0
        UiComboBoxItem11.IsSeparator = False
        UiComboBoxItem11.Text = "System.Decimal"
        UiComboBoxItem11.Value = "System.Decimal"
        UiComboBoxItem12.FormatStyle.Alpha = 0
        UiComboBoxItem12.IsSeparator = False
        UiComboBoxItem12.Text = "System.Boolean"
        UiComboBoxItem12.Value = "System.Boolean"
        UiComboBoxItem13.FormatStyle.Alpha = 0
        UiComboBoxItem13.IsSeparator = False
        UiComboBoxItem13.Text = "System.Single"
        UiComboBoxItem13.Value = "System.Single"
        UiComboBoxItem14.FormatStyle.Alpha = 0
        UiComboBoxItem14.IsSeparator = False
        UiComboBoxItem14.Text = "System.Double"
        UiComboBoxItem14.Value = "System.Double"
        UiComboBoxItem15.FormatStyle.Alpha = 0
        UiComboBoxItem15.IsSeparator = False
        UiComboBoxItem15.Text = "System.Byte() (Binary data)"
        UiComboBoxItem15.Value = "System.Byte()"
        cboUICodeDataType.Items.AddRange(New Janus.Windows.EditControls.UIComboBoxItem() {UiComboBoxItem4, UiComboBoxItem5, UiComboBoxItem6, UiComboBoxItem7, UiComboBoxItem8, UiComboBoxItem9, UiComboBoxItem10, UiComboBoxItem11, UiComboBoxItem12, UiComboBoxItem13, UiComboBoxItem14, UiComboBoxItem15})
        cboUICodeDataType.Location = New Point(126, 377)
        cboUICodeDataType.Name = "cboUICodeDataType"
        cboUICodeDataType.Size = New Size(163, 21)
        cboUICodeDataType.TabIndex = 21
        ' 
        ' SupportsSpellCheckingFENSALIXField
        ' 
        SupportsSpellCheckingFENSALIXField.CaptionOverride = "Spelling:"
        SupportsSpellCheckingFENSALIXField.DataBindings.Add(New Binding("Value", FENSALIX_DataSource_ColumnDataTableBindingSource, "SupportsSpellChecking", True))
        SupportsSpellCheckingFENSALIXField.Font = New Font("Tahoma", 8.25F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        SupportsSpellCheckingFENSALIXField.LabelWidth = 100
        SupportsSpellCheckingFENSALIXField.Location = New Point(345, 426)
        SupportsSpellCheckingFENSALIXField.Name = "SupportsSpellCheckingFENSALIXField"
        SupportsSpellCheckingFENSALIXField.Size = New Size(138, 21)
        SupportsSpellCheckingFENSALIXField.TabIndex = 28
        ' 
        ' ShouldTruncateTextFENSALIXField
        ' 
        ShouldTruncateTextFENSALIXField.CaptionOverride = "Truncate Text:"
        ShouldTruncateTextFENSALIXField.DataBindings.Add(New Binding("Value", FENSALIX_DataSource_ColumnDataTableBindingSource, "ShouldTruncateText", True))
        ShouldTruncateTextFENSALIXField.Font = New Font("Tahoma", 8.25F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        ShouldTruncateTextFENSALIXField.LabelWidth = 80
        ShouldTruncateTextFENSALIXField.Location = New Point(212, 404)
        ShouldTruncateTextFENSALIXField.Name = "ShouldTruncateTextFENSALIXField"
        ShouldTruncateTextFENSALIXField.Size = New Size(102, 21)
        ShouldTruncateTextFENSALIXField.TabIndex = 27
        ' 
        ' IsReadOnlyFENSALIXField
        ' 
        IsReadOnlyFENSALIXField.CaptionOverride = "Read Only"
        IsReadOnlyFENSALIXField.DataBindings.Add(New Binding("Value", FENSALIX_DataSource_ColumnDataTableBindingSource, "IsReadOnly", True))
        IsReadOnlyFENSALIXField.Font = New Font("Tahoma", 8.25F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        IsReadOnlyFENSALIXField.LabelWidth = 62
        IsReadOnlyFENSALIXField.Location = New Point(434, 82)
        IsReadOnlyFENSALIXField.Name = "IsReadOnlyFENSALIXField"
        IsReadOnlyFENSALIXField.Size = New Size(79, 21)
        IsReadOnlyFENSALIXField.TabIndex = 6
        ' 
        ' IsHiddenFieldFENSALIXField
        ' 
        IsHiddenFieldFENSALIXField.CaptionOverride = "Hidden"
        IsHiddenFieldFENSALIXField.DataBindings.Add(New Binding("Value", FENSALIX_DataSource_ColumnDataTableBindingSource, "IsHiddenField", True))
        IsHiddenFieldFENSALIXField.Font = New Font("Tahoma", 8.25F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        IsHiddenFieldFENSALIXField.LabelWidth = 51
        IsHiddenFieldFENSALIXField.Location = New Point(125, 82)
        IsHiddenFieldFENSALIXField.Name = "IsHiddenFieldFENSALIXField"
        IsHiddenFieldFENSALIXField.Size = New Size(69, 21)
        IsHiddenFieldFENSALIXField.TabIndex = 5
        ' 
        ' DefaultValueFENSALIXField
        ' 
        DefaultValueFENSALIXField.AutoWidth = False
        DefaultValueFENSALIXField.DataBindings.Add(New Binding("Value", FENSALIX_DataSource_ColumnDataTableBindingSource, "DefaultValue", True))
        DefaultValueFENSALIXField.Font = New Font("Tahoma", 8.25F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        DefaultValueFENSALIXField.LabelWidth = 120
        DefaultValueFENSALIXField.Location = New Point(6, 454)
        DefaultValueFENSALIXField.Name = "DefaultValueFENSALIXField"
        DefaultValueFENSALIXField.Size = New Size(309, 21)
        DefaultValueFENSALIXField.TabIndex = 29
        ' 
        ' MaxTextLengthFENSALIXField
        ' 
        MaxTextLengthFENSALIXField.DataBindings.Add(New Binding("Value", FENSALIX_DataSource_ColumnDataTableBindingSource, "MaxTextLength", True))
        MaxTextLengthFENSALIXField.Font = New Font("Tahoma", 8.25F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        MaxTextLengthFENSALIXField.LabelWidth = 120
        MaxTextLengthFENSALIXField.Location = New Point(6, 404)
        MaxTextLengthFENSALIXField.Name = "MaxTextLengthFENSALIXField"
        MaxTextLengthFENSALIXField.Size = New Size(203, 21)
        MaxTextLengthFENSALIXField.TabIndex = 26
        ' 
        ' EnumNameFENSALIXField
        ' 
        EnumNameFENSALIXField.DataBindings.Add(New Binding("Value", FENSALIX_DataSource_ColumnDataTableBindingSource, "EnumName", True))
        EnumNameFENSALIXField.Font = New Font("Tahoma", 8.25F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        EnumNameFENSALIXField.LabelWidth = 120
        EnumNameFENSALIXField.Location = New Point(6, 429)
        EnumNameFENSALIXField.Name = "EnumNameFENSALIXField"
        EnumNameFENSALIXField.Size = New Size(283, 21)
        EnumNameFENSALIXField.TabIndex = 23
        ' 
        ' DateTimeOptionsFENSALIXField
        ' 
        DateTimeOptionsFENSALIXField.ControlTypeOverride = EvlaVan.TorbeRel.VallaDor.FENSALIXFieldType.cboDropDownList
        DateTimeOptionsFENSALIXField.DataBindings.Add(New Binding("Value", FENSALIX_DataSource_ColumnDataTableBindingSource, "DateTimeOptions", True))
        DateTimeOptionsFENSALIXField.Font = New Font("Tahoma", 8.25F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        DateTimeOptionsFENSALIXField.LabelWidth = 120
        DateTimeOptionsFENSALIXField.Location = New Point(6, 429)
        DateTimeOptionsFENSALIXField.Name = "DateTimeOptionsFENSALIXField"
        DateTimeOptionsFENSALIXField.Size = New Size(308, 21)
        DateTimeOptionsFENSALIXField.TabIndex = 24
        ' 
        ' CanExpandFieldWidthFENSALIXField
        ' 
        CanExpandFieldWidthFENSALIXField.CaptionOverride = "Can Expand"
        CanExpandFieldWidthFENSALIXField.DataBindings.Add(New Binding("Value", FENSALIX_DataSource_ColumnDataTableBindingSource, "CanExpandFieldWidth", True))
        CanExpandFieldWidthFENSALIXField.Font = New Font("Tahoma", 8.25F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        CanExpandFieldWidthFENSALIXField.LabelWidth = 73
        CanExpandFieldWidthFENSALIXField.Location = New Point(340, 82)
        CanExpandFieldWidthFENSALIXField.Name = "CanExpandFieldWidthFENSALIXField"
        CanExpandFieldWidthFENSALIXField.Size = New Size(92, 21)
        CanExpandFieldWidthFENSALIXField.TabIndex = 12
        ' 
        ' cboCodeDataType
        ' 
        cboCodeDataType.ComboStyle = Janus.Windows.EditControls.ComboStyle.DropDownList
        cboCodeDataType.DataBindings.Add(New Binding("SelectedValue", FENSALIX_DataSource_ColumnDataTableBindingSource, "CodeDataType", True))
        UiComboBoxItem16.FormatStyle.Alpha = 0
        UiComboBoxItem16.IsSeparator = False
        UiComboBoxItem16.Text = "System.String"
        UiComboBoxItem16.Value = "System.String"
        UiComboBoxItem17.FormatStyle.Alpha = 0
        UiComboBoxItem17.IsSeparator = False
        UiComboBoxItem17.Text = "System.Byte"
        UiComboBoxItem17.Value = "System.Byte"
        UiComboBoxItem18.FormatStyle.Alpha = 0
        UiComboBoxItem18.IsSeparator = False
        UiComboBoxItem18.Text = "System.Int16 (Short)"
        UiComboBoxItem18.Value = "System.Int16"
        UiComboBoxItem19.FormatStyle.Alpha = 0
        UiComboBoxItem19.IsSeparator = False
        UiComboBoxItem19.Text = "System.Int32 (Integer)"
        UiComboBoxItem19.Value = "System.Int32"
        UiComboBoxItem20.FormatStyle.Alpha = 0
        UiComboBoxItem20.IsSeparator = False
        UiComboBoxItem20.Text = "System.Int64 (Long)"
        UiComboBoxItem20.Value = "System.Int64"
        UiComboBoxItem21.FormatStyle.Alpha = 0
        UiComboBoxItem21.IsSeparator = False
        UiComboBoxItem21.Text = "System.Guid"
        UiComboBoxItem21.Value = "System.Guid"
        UiComboBoxItem22.FormatStyle.Alpha = 0
        UiComboBoxItem22.IsSeparator = False
        UiComboBoxItem22.Text = "System.DateTime"
        UiComboBoxItem22.Value = "System.DateTime"
        UiComboBoxItem23.FormatStyle.Alpha = 0
        UiComboBoxItem23.IsSeparator = False
        UiComboBoxItem23.Text = "System.Decimal"
        UiComboBoxItem23.Value = "System.Decimal"
        UiComboBoxItem24.FormatStyle.Alpha = 0
        UiComboBoxItem24.IsSeparator = False
        UiComboBoxItem24.Text = "System.Boolean"
        UiComboBoxItem24.Value = "System.Boolean"
        UiComboBoxItem25.FormatStyle.Alpha = 0
        UiComboBoxItem25.IsSeparator = False
        UiComboBoxItem25.Text = "System.Single"
        UiComboBoxItem25.Value = "System.Single"
        UiComboBoxItem26.FormatStyle.Alpha = 0
        UiComboBoxItem26.IsSeparator = False
        UiComboBoxItem26.Text = "System.Double"
        UiComboBoxItem26.Value = "System.Double"
        UiComboBoxItem27.FormatStyle.Alpha = 0
        UiComboBoxItem27.IsSeparator = False
        UiComboBoxItem27.Text = "System.Byte() (Binary data)"
        UiComboBoxItem27.Value = "System.Byte()"
        UiComboBoxItem28.FormatStyle.Alpha = 0
        UiComboBoxItem28.IsSeparator = False
        UiComboBoxItem28.Text = "System.Timespan"
        UiComboBoxItem28.Value = "System.Timespan"
        cboCodeDataType.Items.AddRange(New Janus.Windows.EditControls.UIComboBoxItem() {UiComboBoxItem16, UiComboBoxItem17, UiComboBoxItem18, UiComboBoxItem19, UiComboBoxItem20, UiComboBoxItem21, UiComboBoxItem22, UiComboBoxItem23, UiComboBoxItem24, UiComboBoxItem25, UiComboBoxItem26, UiComboBoxItem27, UiComboBoxItem28})
        cboCodeDataType.Location = New Point(126, 351)
        cboCodeDataType.Name = "cboCodeDataType"
        cboCodeDataType.Size = New Size(163, 21)
        cboCodeDataType.TabIndex = 18
        ' 
        ' DefaultFieldOrderFENSALIXField
        ' 
        DefaultFieldOrderFENSALIXField.CaptionOverride = "Order"
        DefaultFieldOrderFENSALIXField.DataBindings.Add(New Binding("Value", FENSALIX_DataSource_ColumnDataTableBindingSource, "DefaultFieldOrder", True))
        DefaultFieldOrderFENSALIXField.Font = New Font("Tahoma", 8.25F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        DefaultFieldOrderFENSALIXField.LabelWidth = 66
        DefaultFieldOrderFENSALIXField.Location = New Point(195, 108)
        DefaultFieldOrderFENSALIXField.Name = "DefaultFieldOrderFENSALIXField"
        DefaultFieldOrderFENSALIXField.Size = New Size(129, 21)
        DefaultFieldOrderFENSALIXField.TabIndex = 13
        ' 
        ' FieldWidthFensalixField
        ' 
        FieldWidthFensalixField.CustomDataControlTooltipTextShowIcon = True
        FieldWidthFensalixField.DataBindings.Add(New Binding("Value", FENSALIX_DataSource_ColumnDataTableBindingSource, "FieldWidth", True))
        FieldWidthFensalixField.Font = New Font("Tahoma", 8.25F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        FieldWidthFensalixField.LabelWidth = 66
        FieldWidthFensalixField.Location = New Point(195, 82)
        FieldWidthFensalixField.Name = "FieldWidthFensalixField"
        FieldWidthFensalixField.Size = New Size(145, 21)
        FieldWidthFensalixField.TabIndex = 10
        ' 
        ' IsDescriptionColumnFensalixField
        ' 
        IsDescriptionColumnFensalixField.CaptionOverride = "Is Description"
        IsDescriptionColumnFensalixField.DataBindings.Add(New Binding("Value", FENSALIX_DataSource_ColumnDataTableBindingSource, "IsDescriptionColumn", True))
        IsDescriptionColumnFensalixField.Font = New Font("Tahoma", 8.25F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        IsDescriptionColumnFensalixField.LabelWidth = 100
        IsDescriptionColumnFensalixField.Location = New Point(6, 108)
        IsDescriptionColumnFensalixField.Name = "IsDescriptionColumnFensalixField"
        IsDescriptionColumnFensalixField.Size = New Size(118, 21)
        IsDescriptionColumnFensalixField.TabIndex = 7
        ' 
        ' ShouldShowByDefaultFENSALIXField
        ' 
        ShouldShowByDefaultFENSALIXField.CaptionOverride = "Default"
        ShouldShowByDefaultFENSALIXField.DataBindings.Add(New Binding("Value", FENSALIX_DataSource_ColumnDataTableBindingSource, "ShouldShowByDefault", True))
        ShouldShowByDefaultFENSALIXField.Font = New Font("Tahoma", 8.25F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        ShouldShowByDefaultFENSALIXField.LabelWidth = 51
        ShouldShowByDefaultFENSALIXField.Location = New Point(125, 108)
        ShouldShowByDefaultFENSALIXField.Name = "ShouldShowByDefaultFENSALIXField"
        ShouldShowByDefaultFENSALIXField.Size = New Size(69, 21)
        ShouldShowByDefaultFENSALIXField.TabIndex = 8
        ' 
        ' IsVisibleFENSALIXField
        ' 
        IsVisibleFENSALIXField.DataBindings.Add(New Binding("Value", FENSALIX_DataSource_ColumnDataTableBindingSource, "IsVisible", True))
        IsVisibleFENSALIXField.Font = New Font("Tahoma", 8.25F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        IsVisibleFENSALIXField.LabelWidth = 100
        IsVisibleFENSALIXField.Location = New Point(6, 82)
        IsVisibleFENSALIXField.Name = "IsVisibleFENSALIXField"
        IsVisibleFENSALIXField.Size = New Size(118, 21)
        IsVisibleFENSALIXField.TabIndex = 4
        ' 
        ' fldCaption
        ' 
        fldCaption.Anchor = AnchorStyles.Top Or AnchorStyles.Left Or AnchorStyles.Right
        fldCaption.AutoWidth = False
        fldCaption.CaptionOverride = "Main Caption"
        fldCaption.DataBindings.Add(New Binding("Value", FENSALIX_DataSource_ColumnDataTableBindingSource, "Caption", True))
        fldCaption.Font = New Font("Tahoma", 8.25F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        fldCaption.LabelWidth = 100
        fldCaption.Location = New Point(6, 29)
        fldCaption.Name = "fldCaption"
        fldCaption.Size = New Size(477, 21)
        fldCaption.SpellCheckingOverride = True
        fldCaption.TabIndex = 2
        ' 
        ' fldDataSourceColumnName
        ' 
        fldDataSourceColumnName.Anchor = AnchorStyles.Top Or AnchorStyles.Left Or AnchorStyles.Right
        fldDataSourceColumnName.AutoWidth = False
        fldDataSourceColumnName.CaptionOverride = "Column Name"
        fldDataSourceColumnName.DataBindings.Add(New Binding("Value", FENSALIX_DataSource_ColumnDataTableBindingSource, "DataSourceColumnName", True))
        fldDataSourceColumnName.Font = New Font("Tahoma", 8.25F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        fldDataSourceColumnName.LabelWidth = 100
        fldDataSourceColumnName.Location = New Point(6, 3)
        fldDataSourceColumnName.Name = "fldDataSourceColumnName"
        fldDataSourceColumnName.Size = New Size(507, 21)
        fldDataSourceColumnName.TabIndex = 1
        ' 
        ' UiTabPage2
        ' 
        UiTabPage2.Controls.Add(FensalixColumnFormatControls1)
        UiTabPage2.Location = New Point(1, 21)
        UiTabPage2.Name = "UiTabPage2"
        UiTabPage2.Padding = New Padding(3)
        UiTabPage2.Size = New Size(522, 582)
        UiTabPage2.TabStop = True
        UiTabPage2.Text = "Column Format"
        ' 
        ' FensalixColumnFormatControls1
        ' 
        FensalixColumnFormatControls1.Anchor = AnchorStyles.Top Or AnchorStyles.Left Or AnchorStyles.Right
        FensalixColumnFormatControls1.BackColor = Color.Transparent
        FensalixColumnFormatControls1.Location = New Point(6, 6)
        FensalixColumnFormatControls1.Name = "FensalixColumnFormatControls1"
        FensalixColumnFormatControls1.Size = New Size(510, 445)
        FensalixColumnFormatControls1.TabIndex = 0
        ' 
        ' UiTabPage3
        ' 
        UiTabPage3.Controls.Add(FensalixField1)
        UiTabPage3.Controls.Add(Label11)
        UiTabPage3.Controls.Add(DescriptiveTextFENSALIXField)
        UiTabPage3.Location = New Point(1, 21)
        UiTabPage3.Name = "UiTabPage3"
        UiTabPage3.Padding = New Padding(3)
        UiTabPage3.Size = New Size(522, 582)
        UiTabPage3.TabStop = True
        UiTabPage3.Text = "Column Information"
        ' 
        ' FensalixField1
        ' 
        FensalixField1.Anchor = AnchorStyles.Top Or AnchorStyles.Left Or AnchorStyles.Right
        FensalixField1.AutoWidth = False
        FensalixField1.DataBindings.Add(New Binding("Value", FENSALIX_DataSource_ColumnDataTableBindingSource, "ColumnCategoryText", True))
        FensalixField1.Font = New Font("Tahoma", 8.25F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        FensalixField1.LabelWidth = 140
        FensalixField1.Location = New Point(5, 4)
        FensalixField1.Name = "FensalixField1"
        FensalixField1.Size = New Size(487, 21)
        FensalixField1.TabIndex = 0
        ' 
        ' Label11
        ' 
        Label11.AutoSize = True
        Label11.BackColor = Color.Transparent
        Label11.Location = New Point(5, 34)
        Label11.Name = "Label11"
        Label11.Size = New Size(92, 13)
        Label11.TabIndex = 1
        Label11.Text = "Descriptive Text: "
        ' 
        ' DescriptiveTextFENSALIXField
        ' 
        DescriptiveTextFENSALIXField.AllowMultiLine = True
        DescriptiveTextFENSALIXField.Anchor = AnchorStyles.Top Or AnchorStyles.Bottom Or AnchorStyles.Left Or AnchorStyles.Right
        DescriptiveTextFENSALIXField.AutoHeight = False
        DescriptiveTextFENSALIXField.AutoWidth = False
        DescriptiveTextFENSALIXField.DataBindings.Add(New Binding("Value", FENSALIX_DataSource_ColumnDataTableBindingSource, "DescriptiveText", True))
        DescriptiveTextFENSALIXField.Font = New Font("Tahoma", 8.25F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        DescriptiveTextFENSALIXField.LabelWidth = 0
        DescriptiveTextFENSALIXField.Location = New Point(8, 50)
        DescriptiveTextFENSALIXField.Name = "DescriptiveTextFENSALIXField"
        DescriptiveTextFENSALIXField.Size = New Size(507, 523)
        DescriptiveTextFENSALIXField.SpellCheckingOverride = True
        DescriptiveTextFENSALIXField.TabIndex = 2
        ' 
        ' pgAdvanced
        ' 
        pgAdvanced.Controls.Add(FeatureFlagFensalixField)
        pgAdvanced.Controls.Add(fldUseOfflineOrOnlineData)
        pgAdvanced.Controls.Add(FensalixRegExValidationPanel1)
        pgAdvanced.Location = New Point(1, 21)
        pgAdvanced.Name = "pgAdvanced"
        pgAdvanced.Padding = New Padding(3)
        pgAdvanced.Size = New Size(522, 582)
        pgAdvanced.TabStop = True
        pgAdvanced.Text = "Advanced"
        ' 
        ' fldUseOfflineOrOnlineData
        ' 
        fldUseOfflineOrOnlineData.DataBindings.Add(New Binding("Value", FENSALIX_DataSource_ColumnDataTableBindingSource, "UseOfflineOrOnlineData", True))
        fldUseOfflineOrOnlineData.Font = New Font("Tahoma", 8.25F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        fldUseOfflineOrOnlineData.Location = New Point(6, 416)
        fldUseOfflineOrOnlineData.Name = "fldUseOfflineOrOnlineData"
        fldUseOfflineOrOnlineData.Size = New Size(241, 22)
        fldUseOfflineOrOnlineData.TabIndex = 9
        ' 
        ' FensalixRegExValidationPanel1
        ' 
        FensalixRegExValidationPanel1.Anchor = AnchorStyles.Top Or AnchorStyles.Left Or AnchorStyles.Right
        FensalixRegExValidationPanel1.BackColor = Color.Transparent
        FensalixRegExValidationPanel1.Location = New Point(6, 6)
        FensalixRegExValidationPanel1.Margin = New Padding(4)
        FensalixRegExValidationPanel1.Name = "FensalixRegExValidationPanel1"
        FensalixRegExValidationPanel1.Size = New Size(510, 388)
        FensalixRegExValidationPanel1.TabIndex = 8
        ' 
        ' FeatureFlagFensalixField
        ' 
        FeatureFlagFensalixField.ColumnNameForBinding = "FeatureFlag"
        FeatureFlagFensalixField.Font = New Font("Tahoma", 8.25F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        FeatureFlagFensalixField.Location = New Point(6, 444)
        FeatureFlagFensalixField.Name = "FeatureFlagFensalixField"
        FeatureFlagFensalixField.Size = New Size(336, 22)
        FeatureFlagFensalixField.TabIndex = 10
        ' 
        ' FENSALIXDataSourceColumnDetailsForm
        ' 
        AddAnotherCommand.IsEnabled = False
        AddAnotherCommand.IsVisible = False
        AllowFeatureUsageLogging = False
        ApplyCommand.IsEnabled = False
        ApplyCommand.IsVisible = False
        AutoScaleMode = AutoScaleMode.None
        ClientSize = New Size(532, 649)
        Controls.Add(UiTab1)
        DisplayFullAuditDetails = EvlaVan.TorbeRel.VallaDor.FullAuditDetails.Yes
        Name = "FENSALIXDataSourceColumnDetailsForm"
        ShowDetailsToolbar = True
        Text = "Data Source Column"
        Controls.SetChildIndex(UiTab1, 0)
        Controls.SetChildIndex(DetailsToolbar, 0)
        CType(FENSALIX_DataSource_ColumnDataTableBindingSource, ComponentModel.ISupportInitialize).EndInit()
        CType(UiTab1, ComponentModel.ISupportInitialize).EndInit()
        UiTab1.ResumeLayout(False)
        UiTabPage1.ResumeLayout(False)
        UiTabPage1.PerformLayout()
        UiTabPage2.ResumeLayout(False)
        UiTabPage3.ResumeLayout(False)
        UiTabPage3.PerformLayout()
        pgAdvanced.ResumeLayout(False)
        ResumeLayout(False)
    End Sub

    Friend WithEvents FENSALIX_DataSource_ColumnDataTableBindingSource As BindingSource
    Friend WithEvents UiTab1 As FENSALIXTab
    Friend WithEvents UiTabPage1 As Janus.Windows.UI.Tab.UITabPage
    Friend WithEvents UiTabPage2 As Janus.Windows.UI.Tab.UITabPage
    Friend WithEvents ShouldShowByDefaultFENSALIXField As FENSALIXField
    Friend WithEvents IsVisibleFENSALIXField As FENSALIXField
    Friend WithEvents fldCaption As FENSALIXField
    Friend WithEvents fldDataSourceColumnName As FENSALIXField
    Friend WithEvents IsDescriptionColumnFensalixField As FENSALIXField
    Friend WithEvents FieldWidthFensalixField As FENSALIXField
    Friend WithEvents DefaultFieldOrderFENSALIXField As FENSALIXField
    Friend WithEvents cboCodeDataType As Janus.Windows.EditControls.UIComboBox
    Friend WithEvents UiTabPage3 As Janus.Windows.UI.Tab.UITabPage
    Friend WithEvents DescriptiveTextFENSALIXField As FENSALIXField
    Friend WithEvents Label11 As Label
    Friend WithEvents CanExpandFieldWidthFENSALIXField As FENSALIXField
    Friend WithEvents DateTimeOptionsFENSALIXField As FENSALIXField
    Friend WithEvents MaxTextLengthFENSALIXField As FENSALIXField
    Friend WithEvents EnumNameFENSALIXField As FENSALIXField
    Friend WithEvents DefaultValueFENSALIXField As FENSALIXField
    Friend WithEvents SupportsSpellCheckingFENSALIXField As FENSALIXField
    Friend WithEvents ShouldTruncateTextFENSALIXField As FENSALIXField
    Friend WithEvents IsReadOnlyFENSALIXField As FENSALIXField
    Friend WithEvents IsHiddenFieldFENSALIXField As FENSALIXField
    Friend WithEvents IsUnicodeStringFENSALIXField As FENSALIXField
    Friend WithEvents cboUICodeDataType As Janus.Windows.EditControls.UIComboBox
    Friend WithEvents CodeDataTypeLabel As Label
    Friend WithEvents lblUICodeDataType As Label
    Friend WithEvents AlternativeCaptionFENSALIXField As FENSALIXField
    Friend WithEvents FensalixField1 As FENSALIXField
    Friend WithEvents IsCompressedFensalixField As FENSALIXField
    Friend WithEvents fldBulkUpdateAvailability As FENSALIXField
    Friend WithEvents fldPermissions As FENSALIXField
    Friend WithEvents LoadColumnWhenEditingDataFensalixField As FENSALIXField
    Friend WithEvents FensalixColumnFormatControls1 As FENSALIXColumnFormatControls
    Friend WithEvents FensalixColumnTypeControls1 As FENSALIXColumnTypeControls
    Friend WithEvents pgAdvanced As Janus.Windows.UI.Tab.UITabPage
    Friend WithEvents fldRangeMaxValue As FENSALIXField
    Friend WithEvents fldRangeMinValue As FENSALIXField
    Friend WithEvents FensalixColumnLookupControls1 As FENSALIXColumnLookupControls
    Friend WithEvents FensalixRegExValidationPanel1 As FENSALIXRegExValidationPanel
    Friend WithEvents btnRefreshCaption As FENSALIXButton
    Friend WithEvents lblByteArrayFieldType As Label
    Friend WithEvents cboByteArrayFieldType As Janus.Windows.EditControls.UIComboBox
    Friend WithEvents fldExcludeInMySQL As FENSALIXField
    Friend WithEvents LookupMicroServiceFensalixField As FENSALIXField
    Friend WithEvents Label1 As Label
    Friend WithEvents fldDBColumnType As FENSALIXField
    Friend WithEvents fldUseOfflineOrOnlineData As FENSALIXField
    Friend WithEvents FeatureFlagFensalixField As FENSALIXField
End Class
