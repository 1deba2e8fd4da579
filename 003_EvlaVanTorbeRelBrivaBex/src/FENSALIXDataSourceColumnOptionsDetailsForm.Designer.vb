<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class FENSALIXDataSourceColumnOptionsDetailsForm
    Inherits FENSALIXDataSourceColumnOptionsDetailsFormInner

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
        Me.FENSALIXDataSourceColumnOptionsDataTableBindingSource = New System.Windows.Forms.BindingSource(Me.components)
        Me.fldCaption = New FENSALIXField()
        Me.fldAlternativeCaption = New FENSALIXField()
        Me.fldDefaultValue = New FENSALIXField()
        Me.fldFieldWidth = New FENSALIXField()
        Me.fldTextCase = New FENSALIXField()
        Me.grpMain = New FENSALIXGroupBox()
        Me.fldMaxTextLength = New FENSALIXField()
        Me.lblFieldWidthNote = New System.Windows.Forms.Label()
        Me.grpAccess = New FENSALIXGroupBox()
        Me.lblContext3 = New System.Windows.Forms.Label()
        Me.IsRequiredContextPicker = New FENSALIXContextStringPicker()
        Me.lblContext2 = New System.Windows.Forms.Label()
        Me.IsReadOnlyContextPicker = New FENSALIXContextStringPicker()
        Me.lblContext1 = New System.Windows.Forms.Label()
        Me.IsHiddenContextPicker = New FENSALIXContextStringPicker()
        Me.fldPermissions = New FENSALIXField()
        Me.fldIsReadOnly = New FENSALIXField()
        Me.fldIsHidden = New FENSALIXField()
        Me.fldIsRequired = New FENSALIXField()
        Me.grpText = New FENSALIXGroupBox()
        Me.fldSpelling = New FENSALIXField()
        Me.grpUDF = New FENSALIXGroupBox()
        Me.LookupDataViewIDFensalixField = New FENSALIXField()
        Me.LookupDataSourceColumnNameFensalixField = New FENSALIXField()
        Me.LookupDataSourceIDFensalixField = New FENSALIXField()
        Me.grpLookupType = New FENSALIXGroupBox()
        Me.ListOfValuesFensalixTooltip = New FENSALIXTooltip()
        Me.optLookupTypeDataSourceLookup = New FENSALIXRadioButton()
        Me.optLookupTypeValueList = New FENSALIXRadioButton()
        Me.optLookupTypeNone = New FENSALIXRadioButton()
        Me.fldUDFTextFormat = New FENSALIXField()
        Me.tabOptions = New FENSALIXTab()
        Me.pgDetails = New Janus.Windows.UI.Tab.UITabPage()
        Me.fldDS1 = New FENSALIXField()
        Me.FENSALIX_DataSource_ColumnDataTableBindingSource = New System.Windows.Forms.BindingSource(Me.components)
        Me.fldDSC1 = New FENSALIXField()
        Me.fldDSCT1 = New FENSALIXField()
        Me.pagDescriptiveTextOverride = New Janus.Windows.UI.Tab.UITabPage()
        Me.fldDescriptiveTextOverride = New FENSALIXField()
        Me.pgColumnInfo = New Janus.Windows.UI.Tab.UITabPage()
        Me.grdDSText = New FENSALIXGroupBox()
        Me.grpTextCase = New FENSALIXGroupBox()
        Me.optTextColumnCaseGlobal = New FENSALIXRadioButton()
        Me.optTextColumnCaseMixed = New FENSALIXRadioButton()
        Me.optTextColumnCaseUPPER = New FENSALIXRadioButton()
        Me.optTextColumnCaseNone = New FENSALIXRadioButton()
        Me.optTextColumnCaselower = New FENSALIXRadioButton()
        Me.fldDSSupportsSpellChecking = New FENSALIXField()
        Me.fldDS2 = New FENSALIXField()
        Me.grpDSAccess = New FENSALIXGroupBox()
        Me.fldDSIsRequired = New FENSALIXField()
        Me.fldDSIsHidden = New FENSALIXField()
        Me.fldDSIsReadOnly = New FENSALIXField()
        Me.fldDSC2 = New FENSALIXField()
        Me.grpDSMain = New FENSALIXGroupBox()
        Me.fldDSMaxTextLength = New FENSALIXField()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.fldDSCaption = New FENSALIXField()
        Me.fldDSFieldWidth = New FENSALIXField()
        Me.fldDSDefault = New FENSALIXField()
        Me.fldDSAltCaption = New FENSALIXField()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.fldDSDescriptiveText = New FENSALIXField()
        Me.fldDSCT2 = New FENSALIXField()
        Me.pgUDFValueList = New Janus.Windows.UI.Tab.UITabPage()
        Me.grdValueList = New FENSALIXWinDataGrid()
        Me.pgAdvanced = New Janus.Windows.UI.Tab.UITabPage()
        Me.grpAdditionalValidation = New FENSALIXGroupBox()
        Me.FensalixRegExValidationPanel1 = New FENSALIXRegExValidationPanel()
        CType(Me.FENSALIXDataSourceColumnOptionsDataTableBindingSource, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grpMain, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpMain.SuspendLayout()
        CType(Me.grpAccess, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpAccess.SuspendLayout()
        CType(Me.grpText, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpText.SuspendLayout()
        CType(Me.grpUDF, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpUDF.SuspendLayout()
        CType(Me.grpLookupType, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpLookupType.SuspendLayout()
        CType(Me.tabOptions, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabOptions.SuspendLayout()
        Me.pgDetails.SuspendLayout()
        CType(Me.FENSALIX_DataSource_ColumnDataTableBindingSource, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pagDescriptiveTextOverride.SuspendLayout()
        Me.pgColumnInfo.SuspendLayout()
        CType(Me.grdDSText, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grdDSText.SuspendLayout()
        CType(Me.grpTextCase, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpTextCase.SuspendLayout()
        CType(Me.grpDSAccess, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpDSAccess.SuspendLayout()
        CType(Me.grpDSMain, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpDSMain.SuspendLayout()
        Me.pgUDFValueList.SuspendLayout()
        Me.pgAdvanced.SuspendLayout()
        CType(Me.grpAdditionalValidation, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpAdditionalValidation.SuspendLayout()
        Me.SuspendLayout()
        '
        'DetailsToolbar
        '
        Me.DetailsToolbar.Location = New System.Drawing.Point(3, 569)
        Me.DetailsToolbar.Size = New System.Drawing.Size(596, 38)
        Me.DetailsToolbar.TabIndex = 1
        '
        'FENSALIXDataSourceColumnOptionsDataTableBindingSource
        '
        Me.FENSALIXDataSourceColumnOptionsDataTableBindingSource.DataSource = GetType(EvlaVan.TorbeRel.VallaDor.FENSALIX_DataSource_Column_OptionsDataTable)
        '
        'fldCaption
        '
        Me.fldCaption.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.fldCaption.AutoWidth = False
        Me.fldCaption.CustomDataControlTooltipTextShowIcon = True
        Me.fldCaption.DataBindings.Add(New System.Windows.Forms.Binding("Value", Me.FENSALIXDataSourceColumnOptionsDataTableBindingSource, "Caption", True))
        Me.fldCaption.LabelWidth = 180
        Me.fldCaption.Location = New System.Drawing.Point(6, 20)
        Me.fldCaption.Name = "fldCaption"
        Me.fldCaption.Size = New System.Drawing.Size(567, 21)
        Me.fldCaption.SpellCheckingOverride = True
        Me.fldCaption.TabIndex = 0
        '
        'fldAlternativeCaption
        '
        Me.fldAlternativeCaption.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.fldAlternativeCaption.AutoWidth = False
        Me.fldAlternativeCaption.DataBindings.Add(New System.Windows.Forms.Binding("Value", Me.FENSALIXDataSourceColumnOptionsDataTableBindingSource, "AlternativeCaption", True))
        Me.fldAlternativeCaption.LabelWidth = 180
        Me.fldAlternativeCaption.Location = New System.Drawing.Point(6, 46)
        Me.fldAlternativeCaption.Name = "fldAlternativeCaption"
        Me.fldAlternativeCaption.Size = New System.Drawing.Size(567, 21)
        Me.fldAlternativeCaption.SpellCheckingOverride = True
        Me.fldAlternativeCaption.TabIndex = 1
        '
        'fldDefaultValue
        '
        Me.fldDefaultValue.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.fldDefaultValue.AutoWidth = False
        Me.fldDefaultValue.CustomDataControlTooltipTextShowIcon = True
        Me.fldDefaultValue.DataBindings.Add(New System.Windows.Forms.Binding("Value", Me.FENSALIXDataSourceColumnOptionsDataTableBindingSource, "DefaultValue", True))
        Me.fldDefaultValue.LabelWidth = 180
        Me.fldDefaultValue.Location = New System.Drawing.Point(6, 74)
        Me.fldDefaultValue.Name = "fldDefaultValue"
        Me.fldDefaultValue.Size = New System.Drawing.Size(567, 21)
        Me.fldDefaultValue.TabIndex = 2
        '
        'fldFieldWidth
        '
        Me.fldFieldWidth.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.fldFieldWidth.DataBindings.Add(New System.Windows.Forms.Binding("Value", Me.FENSALIXDataSourceColumnOptionsDataTableBindingSource, "FieldWidth", True))
        Me.fldFieldWidth.LabelWidth = 180
        Me.fldFieldWidth.Location = New System.Drawing.Point(6, 101)
        Me.fldFieldWidth.Name = "fldFieldWidth"
        Me.fldFieldWidth.Size = New System.Drawing.Size(294, 21)
        Me.fldFieldWidth.TabIndex = 3
        '
        'fldTextCase
        '
        Me.fldTextCase.AutoWidth = False
        Me.fldTextCase.DataBindings.Add(New System.Windows.Forms.Binding("Value", Me.FENSALIXDataSourceColumnOptionsDataTableBindingSource, "TextCaseID", True))
        Me.fldTextCase.LabelWidth = 110
        Me.fldTextCase.Location = New System.Drawing.Point(216, 20)
        Me.fldTextCase.Name = "fldTextCase"
        Me.fldTextCase.Size = New System.Drawing.Size(357, 21)
        Me.fldTextCase.TabIndex = 1
        '
        'grpMain
        '
        Me.grpMain.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grpMain.BackColor = System.Drawing.Color.Transparent
        Me.grpMain.BindableValue = Nothing
        Me.grpMain.Controls.Add(Me.fldMaxTextLength)
        Me.grpMain.Controls.Add(Me.lblFieldWidthNote)
        Me.grpMain.Controls.Add(Me.fldCaption)
        Me.grpMain.Controls.Add(Me.fldAlternativeCaption)
        Me.grpMain.Controls.Add(Me.fldDefaultValue)
        Me.grpMain.Controls.Add(Me.fldFieldWidth)
        Me.grpMain.Location = New System.Drawing.Point(6, 82)
        Me.grpMain.Name = "grpMain"
        Me.grpMain.Size = New System.Drawing.Size(579, 155)
        Me.grpMain.TabIndex = 3
        Me.grpMain.Text = "Main Attributes"
        '
        'fldMaxTextLength
        '
        Me.fldMaxTextLength.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.fldMaxTextLength.DataBindings.Add(New System.Windows.Forms.Binding("Value", Me.FENSALIXDataSourceColumnOptionsDataTableBindingSource, "MaxTextLength", True))
        Me.fldMaxTextLength.LabelWidth = 180
        Me.fldMaxTextLength.Location = New System.Drawing.Point(6, 128)
        Me.fldMaxTextLength.Name = "fldMaxTextLength"
        Me.fldMaxTextLength.Size = New System.Drawing.Size(294, 21)
        Me.fldMaxTextLength.TabIndex = 5
        '
        'lblFieldWidthNote
        '
        Me.lblFieldWidthNote.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblFieldWidthNote.AutoSize = True
        Me.lblFieldWidthNote.BackColor = System.Drawing.Color.Transparent
        Me.lblFieldWidthNote.Location = New System.Drawing.Point(306, 105)
        Me.lblFieldWidthNote.Name = "lblFieldWidthNote"
        Me.lblFieldWidthNote.Size = New System.Drawing.Size(134, 13)
        Me.lblFieldWidthNote.TabIndex = 4
        Me.lblFieldWidthNote.Text = "NOTE: 38.71 pixels per cm"
        '
        'grpAccess
        '
        Me.grpAccess.BackColor = System.Drawing.Color.Transparent
        Me.grpAccess.BindableValue = Nothing
        Me.grpAccess.Controls.Add(Me.lblContext3)
        Me.grpAccess.Controls.Add(Me.IsRequiredContextPicker)
        Me.grpAccess.Controls.Add(Me.lblContext2)
        Me.grpAccess.Controls.Add(Me.IsReadOnlyContextPicker)
        Me.grpAccess.Controls.Add(Me.lblContext1)
        Me.grpAccess.Controls.Add(Me.IsHiddenContextPicker)
        Me.grpAccess.Controls.Add(Me.fldPermissions)
        Me.grpAccess.Controls.Add(Me.fldIsReadOnly)
        Me.grpAccess.Controls.Add(Me.fldIsHidden)
        Me.grpAccess.Controls.Add(Me.fldIsRequired)
        Me.grpAccess.Location = New System.Drawing.Point(6, 243)
        Me.grpAccess.Name = "grpAccess"
        Me.grpAccess.Size = New System.Drawing.Size(579, 125)
        Me.grpAccess.TabIndex = 4
        Me.grpAccess.Text = "Access Attributes"
        '
        'lblContext3
        '
        Me.lblContext3.AutoSize = True
        Me.lblContext3.BackColor = System.Drawing.Color.Transparent
        Me.lblContext3.Location = New System.Drawing.Point(213, 78)
        Me.lblContext3.Name = "lblContext3"
        Me.lblContext3.Size = New System.Drawing.Size(86, 13)
        Me.lblContext3.TabIndex = 7
        Me.lblContext3.Text = "Screen Context:"
        '
        'IsRequiredContextPicker
        '
        Me.IsRequiredContextPicker.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.IsRequiredContextPicker.IncludeStandardContexts = False
        Me.IsRequiredContextPicker.Location = New System.Drawing.Point(299, 71)
        Me.IsRequiredContextPicker.m_strAvailableContexts = Nothing
        Me.IsRequiredContextPicker.Name = "IsRequiredContextPicker"
        Me.IsRequiredContextPicker.Size = New System.Drawing.Size(274, 26)
        Me.IsRequiredContextPicker.TabIndex = 8
        '
        'lblContext2
        '
        Me.lblContext2.AutoSize = True
        Me.lblContext2.BackColor = System.Drawing.Color.Transparent
        Me.lblContext2.Location = New System.Drawing.Point(213, 51)
        Me.lblContext2.Name = "lblContext2"
        Me.lblContext2.Size = New System.Drawing.Size(86, 13)
        Me.lblContext2.TabIndex = 4
        Me.lblContext2.Text = "Screen Context:"
        '
        'IsReadOnlyContextPicker
        '
        Me.IsReadOnlyContextPicker.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.IsReadOnlyContextPicker.IncludeStandardContexts = False
        Me.IsReadOnlyContextPicker.Location = New System.Drawing.Point(299, 44)
        Me.IsReadOnlyContextPicker.m_strAvailableContexts = Nothing
        Me.IsReadOnlyContextPicker.Name = "IsReadOnlyContextPicker"
        Me.IsReadOnlyContextPicker.Size = New System.Drawing.Size(274, 26)
        Me.IsReadOnlyContextPicker.TabIndex = 5
        '
        'lblContext1
        '
        Me.lblContext1.AutoSize = True
        Me.lblContext1.BackColor = System.Drawing.Color.Transparent
        Me.lblContext1.Location = New System.Drawing.Point(213, 24)
        Me.lblContext1.Name = "lblContext1"
        Me.lblContext1.Size = New System.Drawing.Size(86, 13)
        Me.lblContext1.TabIndex = 1
        Me.lblContext1.Text = "Screen Context:"
        '
        'IsHiddenContextPicker
        '
        Me.IsHiddenContextPicker.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.IsHiddenContextPicker.IncludeStandardContexts = False
        Me.IsHiddenContextPicker.Location = New System.Drawing.Point(299, 17)
        Me.IsHiddenContextPicker.m_strAvailableContexts = Nothing
        Me.IsHiddenContextPicker.Name = "IsHiddenContextPicker"
        Me.IsHiddenContextPicker.Size = New System.Drawing.Size(274, 26)
        Me.IsHiddenContextPicker.TabIndex = 2
        '
        'fldPermissions
        '
        Me.fldPermissions.DataBindings.Add(New System.Windows.Forms.Binding("Value", Me.FENSALIXDataSourceColumnOptionsDataTableBindingSource, "PermissionsRequired", True))
        Me.fldPermissions.LabelWidth = 180
        Me.fldPermissions.Location = New System.Drawing.Point(6, 101)
        Me.fldPermissions.Name = "fldPermissions"
        Me.fldPermissions.Size = New System.Drawing.Size(204, 21)
        Me.fldPermissions.TabIndex = 9
        '
        'fldIsReadOnly
        '
        Me.fldIsReadOnly.DataBindings.Add(New System.Windows.Forms.Binding("Value", Me.FENSALIXDataSourceColumnOptionsDataTableBindingSource, "IsReadOnly", True))
        Me.fldIsReadOnly.LabelWidth = 180
        Me.fldIsReadOnly.Location = New System.Drawing.Point(6, 47)
        Me.fldIsReadOnly.Name = "fldIsReadOnly"
        Me.fldIsReadOnly.Size = New System.Drawing.Size(204, 21)
        Me.fldIsReadOnly.TabIndex = 3
        '
        'fldIsHidden
        '
        Me.fldIsHidden.DataBindings.Add(New System.Windows.Forms.Binding("Value", Me.FENSALIXDataSourceColumnOptionsDataTableBindingSource, "IsHiddenField", True))
        Me.fldIsHidden.LabelWidth = 180
        Me.fldIsHidden.Location = New System.Drawing.Point(6, 20)
        Me.fldIsHidden.Name = "fldIsHidden"
        Me.fldIsHidden.Size = New System.Drawing.Size(204, 21)
        Me.fldIsHidden.TabIndex = 0
        '
        'fldIsRequired
        '
        Me.fldIsRequired.DataBindings.Add(New System.Windows.Forms.Binding("Value", Me.FENSALIXDataSourceColumnOptionsDataTableBindingSource, "IsRequiredField", True))
        Me.fldIsRequired.LabelWidth = 180
        Me.fldIsRequired.Location = New System.Drawing.Point(6, 74)
        Me.fldIsRequired.Name = "fldIsRequired"
        Me.fldIsRequired.Size = New System.Drawing.Size(204, 21)
        Me.fldIsRequired.TabIndex = 6
        '
        'grpText
        '
        Me.grpText.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grpText.BackColor = System.Drawing.Color.Transparent
        Me.grpText.BindableValue = Nothing
        Me.grpText.Controls.Add(Me.fldSpelling)
        Me.grpText.Controls.Add(Me.fldTextCase)
        Me.grpText.Location = New System.Drawing.Point(6, 374)
        Me.grpText.Name = "grpText"
        Me.grpText.Size = New System.Drawing.Size(579, 48)
        Me.grpText.TabIndex = 5
        Me.grpText.Text = "Text Attributes"
        '
        'fldSpelling
        '
        Me.fldSpelling.DataBindings.Add(New System.Windows.Forms.Binding("Value", Me.FENSALIXDataSourceColumnOptionsDataTableBindingSource, "SupportsSpellChecking", True))
        Me.fldSpelling.LabelWidth = 180
        Me.fldSpelling.Location = New System.Drawing.Point(6, 20)
        Me.fldSpelling.Name = "fldSpelling"
        Me.fldSpelling.Size = New System.Drawing.Size(204, 21)
        Me.fldSpelling.TabIndex = 0
        '
        'grpUDF
        '
        Me.grpUDF.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grpUDF.BackColor = System.Drawing.Color.Transparent
        Me.grpUDF.BindableValue = Nothing
        Me.grpUDF.Controls.Add(Me.LookupDataViewIDFensalixField)
        Me.grpUDF.Controls.Add(Me.LookupDataSourceColumnNameFensalixField)
        Me.grpUDF.Controls.Add(Me.LookupDataSourceIDFensalixField)
        Me.grpUDF.Controls.Add(Me.grpLookupType)
        Me.grpUDF.Controls.Add(Me.fldUDFTextFormat)
        Me.grpUDF.Location = New System.Drawing.Point(6, 428)
        Me.grpUDF.Name = "grpUDF"
        Me.grpUDF.Size = New System.Drawing.Size(579, 101)
        Me.grpUDF.TabIndex = 6
        Me.grpUDF.Text = "User Defined Field (UDF) Attributes"
        '
        'LookupDataViewIDFensalixField
        '
        Me.LookupDataViewIDFensalixField.CaptionOverride = "Lookup Data View:"
        Me.LookupDataViewIDFensalixField.ColumnNameForBinding = "LookupDataViewID"
        Me.LookupDataViewIDFensalixField.CustomDataControlTooltipTextShowIcon = True
        Me.LookupDataViewIDFensalixField.LabelWidth = 120
        Me.LookupDataViewIDFensalixField.Location = New System.Drawing.Point(142, 71)
        Me.LookupDataViewIDFensalixField.Name = "LookupDataViewIDFensalixField"
        Me.LookupDataViewIDFensalixField.Size = New System.Drawing.Size(424, 21)
        Me.LookupDataViewIDFensalixField.TabIndex = 6
        '
        'LookupDataSourceColumnNameFensalixField
        '
        Me.LookupDataSourceColumnNameFensalixField.CaptionOverride = "Lookup Column:"
        Me.LookupDataSourceColumnNameFensalixField.ColumnNameForBinding = "LookupDataSourceColumnName"
        Me.LookupDataSourceColumnNameFensalixField.LabelWidth = 120
        Me.LookupDataSourceColumnNameFensalixField.Location = New System.Drawing.Point(142, 48)
        Me.LookupDataSourceColumnNameFensalixField.Name = "LookupDataSourceColumnNameFensalixField"
        Me.LookupDataSourceColumnNameFensalixField.Size = New System.Drawing.Size(424, 21)
        Me.LookupDataSourceColumnNameFensalixField.TabIndex = 5
        '
        'LookupDataSourceIDFensalixField
        '
        Me.LookupDataSourceIDFensalixField.CaptionOverride = "Data Source:"
        Me.LookupDataSourceIDFensalixField.ColumnNameForBinding = "LookupDataSourceID"
        Me.LookupDataSourceIDFensalixField.LabelWidth = 120
        Me.LookupDataSourceIDFensalixField.Location = New System.Drawing.Point(142, 24)
        Me.LookupDataSourceIDFensalixField.Name = "LookupDataSourceIDFensalixField"
        Me.LookupDataSourceIDFensalixField.Size = New System.Drawing.Size(424, 21)
        Me.LookupDataSourceIDFensalixField.TabIndex = 4
        '
        'grpLookupType
        '
        Me.grpLookupType.BindableValue = Nothing
        Me.grpLookupType.Controls.Add(Me.ListOfValuesFensalixTooltip)
        Me.grpLookupType.Controls.Add(Me.optLookupTypeDataSourceLookup)
        Me.grpLookupType.Controls.Add(Me.optLookupTypeValueList)
        Me.grpLookupType.Controls.Add(Me.optLookupTypeNone)
        Me.grpLookupType.Location = New System.Drawing.Point(6, 13)
        Me.grpLookupType.Name = "grpLookupType"
        Me.grpLookupType.Size = New System.Drawing.Size(130, 71)
        Me.grpLookupType.TabIndex = 3
        Me.grpLookupType.Text = "Lookup Type"
        '
        'ListOfValuesFensalixTooltip
        '
        Me.ListOfValuesFensalixTooltip.BackColor = System.Drawing.Color.Transparent
        Me.ListOfValuesFensalixTooltip.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.ListOfValuesFensalixTooltip.Location = New System.Drawing.Point(96, 32)
        Me.ListOfValuesFensalixTooltip.MaximumSize = New System.Drawing.Size(18, 18)
        Me.ListOfValuesFensalixTooltip.MinimumSize = New System.Drawing.Size(18, 18)
        Me.ListOfValuesFensalixTooltip.Name = "ListOfValuesFensalixTooltip"
        Me.ListOfValuesFensalixTooltip.Size = New System.Drawing.Size(18, 18)
        Me.ListOfValuesFensalixTooltip.TabIndex = 3
        Me.ListOfValuesFensalixTooltip.Tooltip = "It ticked, the List of Values will be on the UDF Values tab."
        '
        'optLookupTypeDataSourceLookup
        '
        Me.optLookupTypeDataSourceLookup.AutoSize = True
        Me.optLookupTypeDataSourceLookup.Location = New System.Drawing.Point(6, 50)
        Me.optLookupTypeDataSourceLookup.Name = "optLookupTypeDataSourceLookup"
        Me.optLookupTypeDataSourceLookup.Size = New System.Drawing.Size(117, 18)
        Me.optLookupTypeDataSourceLookup.TabIndex = 2
        Me.optLookupTypeDataSourceLookup.Text = "Data Source Lookup"
        '
        'optLookupTypeValueList
        '
        Me.optLookupTypeValueList.AutoSize = True
        Me.optLookupTypeValueList.Location = New System.Drawing.Point(6, 31)
        Me.optLookupTypeValueList.Name = "optLookupTypeValueList"
        Me.optLookupTypeValueList.Size = New System.Drawing.Size(86, 18)
        Me.optLookupTypeValueList.TabIndex = 1
        Me.optLookupTypeValueList.Text = "List Of Values"
        '
        'optLookupTypeNone
        '
        Me.optLookupTypeNone.AutoSize = True
        Me.optLookupTypeNone.Checked = True
        Me.optLookupTypeNone.Location = New System.Drawing.Point(6, 12)
        Me.optLookupTypeNone.Name = "optLookupTypeNone"
        Me.optLookupTypeNone.Size = New System.Drawing.Size(46, 18)
        Me.optLookupTypeNone.TabIndex = 0
        Me.optLookupTypeNone.TabStop = True
        Me.optLookupTypeNone.Text = "None"
        '
        'fldUDFTextFormat
        '
        Me.fldUDFTextFormat.AutoWidth = False
        Me.fldUDFTextFormat.ControlTypeOverride = EvlaVan.TorbeRel.VallaDor.FENSALIXFieldType.ComboBox
        Me.fldUDFTextFormat.DataBindings.Add(New System.Windows.Forms.Binding("Value", Me.FENSALIXDataSourceColumnOptionsDataTableBindingSource, "TextFieldFormat", True))
        Me.fldUDFTextFormat.LabelWidth = 180
        Me.fldUDFTextFormat.Location = New System.Drawing.Point(142, 24)
        Me.fldUDFTextFormat.Name = "fldUDFTextFormat"
        Me.fldUDFTextFormat.Size = New System.Drawing.Size(431, 21)
        Me.fldUDFTextFormat.TabIndex = 2
        '
        'tabOptions
        '
        Me.tabOptions.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tabOptions.BackColor = System.Drawing.Color.Transparent
        Me.tabOptions.Location = New System.Drawing.Point(3, 6)
        Me.tabOptions.Name = "tabOptions"
        Me.tabOptions.Size = New System.Drawing.Size(593, 557)
        Me.tabOptions.TabIndex = 0
        Me.tabOptions.TabPages.AddRange(New Janus.Windows.UI.Tab.UITabPage() {Me.pgDetails, Me.pagDescriptiveTextOverride, Me.pgColumnInfo, Me.pgUDFValueList, Me.pgAdvanced})
        Me.tabOptions.VisualStyle = CType(2, Janus.Windows.UI.Tab.TabVisualStyle)
        '
        'pgDetails
        '
        Me.pgDetails.Controls.Add(Me.fldDS1)
        Me.pgDetails.Controls.Add(Me.fldDSC1)
        Me.pgDetails.Controls.Add(Me.fldDSCT1)
        Me.pgDetails.Controls.Add(Me.grpUDF)
        Me.pgDetails.Controls.Add(Me.grpMain)
        Me.pgDetails.Controls.Add(Me.grpText)
        Me.pgDetails.Controls.Add(Me.grpAccess)
        Me.pgDetails.Location = New System.Drawing.Point(1, 21)
        Me.pgDetails.Name = "pgDetails"
        Me.pgDetails.Padding = New System.Windows.Forms.Padding(3)
        Me.pgDetails.Size = New System.Drawing.Size(591, 535)
        Me.pgDetails.TabStop = True
        Me.pgDetails.Text = "Column Options"
        '
        'fldDS1
        '
        Me.fldDS1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.fldDS1.DataBindings.Add(New System.Windows.Forms.Binding("Value", Me.FENSALIX_DataSource_ColumnDataTableBindingSource, "DataSource", True))
        Me.fldDS1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.fldDS1.IsReadOnlyOverride = True
        Me.fldDS1.LabelWidth = 180
        Me.fldDS1.Location = New System.Drawing.Point(12, 6)
        Me.fldDS1.Name = "fldDS1"
        Me.fldDS1.Size = New System.Drawing.Size(573, 20)
        Me.fldDS1.TabIndex = 0
        '
        'FENSALIX_DataSource_ColumnDataTableBindingSource
        '
        Me.FENSALIX_DataSource_ColumnDataTableBindingSource.AllowNew = False
        Me.FENSALIX_DataSource_ColumnDataTableBindingSource.DataSource = GetType(EvlaVan.TorbeRel.VallaDor.CCC_DataSource_ColumnDataTable)
        '
        'fldDSC1
        '
        Me.fldDSC1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.fldDSC1.DataBindings.Add(New System.Windows.Forms.Binding("Value", Me.FENSALIX_DataSource_ColumnDataTableBindingSource, "DataSourceColumnName", True))
        Me.fldDSC1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.fldDSC1.IsReadOnlyOverride = True
        Me.fldDSC1.LabelWidth = 180
        Me.fldDSC1.Location = New System.Drawing.Point(12, 32)
        Me.fldDSC1.Name = "fldDSC1"
        Me.fldDSC1.Size = New System.Drawing.Size(573, 20)
        Me.fldDSC1.TabIndex = 1
        '
        'fldDSCT1
        '
        Me.fldDSCT1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.fldDSCT1.ControlTypeOverride = EvlaVan.TorbeRel.VallaDor.FENSALIXFieldType.ComboBox
        Me.fldDSCT1.DataBindings.Add(New System.Windows.Forms.Binding("Value", Me.FENSALIX_DataSource_ColumnDataTableBindingSource, "ColumnType", True))
        Me.fldDSCT1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.fldDSCT1.IsReadOnlyOverride = True
        Me.fldDSCT1.LabelWidth = 180
        Me.fldDSCT1.Location = New System.Drawing.Point(12, 58)
        Me.fldDSCT1.Name = "fldDSCT1"
        Me.fldDSCT1.Size = New System.Drawing.Size(573, 21)
        Me.fldDSCT1.TabIndex = 2
        '
        'pagDescriptiveTextOverride
        '
        Me.pagDescriptiveTextOverride.Controls.Add(Me.fldDescriptiveTextOverride)
        Me.pagDescriptiveTextOverride.Location = New System.Drawing.Point(1, 21)
        Me.pagDescriptiveTextOverride.Name = "pagDescriptiveTextOverride"
        Me.pagDescriptiveTextOverride.Padding = New System.Windows.Forms.Padding(3)
        Me.pagDescriptiveTextOverride.Size = New System.Drawing.Size(591, 535)
        Me.pagDescriptiveTextOverride.TabStop = True
        Me.pagDescriptiveTextOverride.Text = "Descriptive Text Override"
        '
        'fldDescriptiveTextOverride
        '
        Me.fldDescriptiveTextOverride.AllowMultiLine = True
        Me.fldDescriptiveTextOverride.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.fldDescriptiveTextOverride.AutoHeight = False
        Me.fldDescriptiveTextOverride.AutoWidth = False
        Me.fldDescriptiveTextOverride.CustomDataControlTooltipTextShowIcon = True
        Me.fldDescriptiveTextOverride.DataBindings.Add(New System.Windows.Forms.Binding("Value", Me.FENSALIXDataSourceColumnOptionsDataTableBindingSource, "DescriptiveText", True))
        Me.fldDescriptiveTextOverride.LabelWidth = 180
        Me.fldDescriptiveTextOverride.Location = New System.Drawing.Point(6, 6)
        Me.fldDescriptiveTextOverride.Name = "fldDescriptiveTextOverride"
        Me.fldDescriptiveTextOverride.Size = New System.Drawing.Size(579, 122)
        Me.fldDescriptiveTextOverride.SpellCheckingOverride = True
        Me.fldDescriptiveTextOverride.TabIndex = 1
        '
        'pgColumnInfo
        '
        Me.pgColumnInfo.Controls.Add(Me.grdDSText)
        Me.pgColumnInfo.Controls.Add(Me.fldDS2)
        Me.pgColumnInfo.Controls.Add(Me.grpDSAccess)
        Me.pgColumnInfo.Controls.Add(Me.fldDSC2)
        Me.pgColumnInfo.Controls.Add(Me.grpDSMain)
        Me.pgColumnInfo.Controls.Add(Me.Label11)
        Me.pgColumnInfo.Controls.Add(Me.fldDSDescriptiveText)
        Me.pgColumnInfo.Controls.Add(Me.fldDSCT2)
        Me.pgColumnInfo.Location = New System.Drawing.Point(1, 21)
        Me.pgColumnInfo.Name = "pgColumnInfo"
        Me.pgColumnInfo.Padding = New System.Windows.Forms.Padding(3)
        Me.pgColumnInfo.Size = New System.Drawing.Size(591, 535)
        Me.pgColumnInfo.TabStop = True
        Me.pgColumnInfo.Text = "System Defaults"
        '
        'grdDSText
        '
        Me.grdDSText.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grdDSText.BackColor = System.Drawing.Color.Transparent
        Me.grdDSText.BindableValue = Nothing
        Me.grdDSText.Controls.Add(Me.grpTextCase)
        Me.grdDSText.Controls.Add(Me.fldDSSupportsSpellChecking)
        Me.grdDSText.Location = New System.Drawing.Point(231, 243)
        Me.grdDSText.Name = "grdDSText"
        Me.grdDSText.Size = New System.Drawing.Size(354, 103)
        Me.grdDSText.TabIndex = 5
        Me.grdDSText.Text = "Text Attributes"
        '
        'grpTextCase
        '
        Me.grpTextCase.BackColor = System.Drawing.Color.Transparent
        Me.grpTextCase.BindableValue = New Integer?(0)
        Me.grpTextCase.Controls.Add(Me.optTextColumnCaseGlobal)
        Me.grpTextCase.Controls.Add(Me.optTextColumnCaseMixed)
        Me.grpTextCase.Controls.Add(Me.optTextColumnCaseUPPER)
        Me.grpTextCase.Controls.Add(Me.optTextColumnCaseNone)
        Me.grpTextCase.Controls.Add(Me.optTextColumnCaselower)
        Me.grpTextCase.DataBindings.Add(New System.Windows.Forms.Binding("BindableValue", Me.FENSALIX_DataSource_ColumnDataTableBindingSource, "TextCaseID", True))
        Me.grpTextCase.Location = New System.Drawing.Point(6, 47)
        Me.grpTextCase.Name = "grpTextCase"
        Me.grpTextCase.Size = New System.Drawing.Size(326, 50)
        Me.grpTextCase.TabIndex = 1
        Me.grpTextCase.Text = "Text Case"
        '
        'optTextColumnCaseGlobal
        '
        Me.optTextColumnCaseGlobal.Location = New System.Drawing.Point(264, 19)
        Me.optTextColumnCaseGlobal.Name = "optTextColumnCaseGlobal"
        Me.optTextColumnCaseGlobal.OptionValue = New Integer?(5)
        Me.optTextColumnCaseGlobal.Size = New System.Drawing.Size(50, 21)
        Me.optTextColumnCaseGlobal.TabIndex = 4
        Me.optTextColumnCaseGlobal.Text = "Global"
        '
        'optTextColumnCaseMixed
        '
        Me.optTextColumnCaseMixed.Location = New System.Drawing.Point(182, 19)
        Me.optTextColumnCaseMixed.Name = "optTextColumnCaseMixed"
        Me.optTextColumnCaseMixed.OptionValue = New Integer?(4)
        Me.optTextColumnCaseMixed.Size = New System.Drawing.Size(75, 21)
        Me.optTextColumnCaseMixed.TabIndex = 3
        Me.optTextColumnCaseMixed.Text = "Mixed Case"
        '
        'optTextColumnCaseUPPER
        '
        Me.optTextColumnCaseUPPER.Location = New System.Drawing.Point(70, 19)
        Me.optTextColumnCaseUPPER.Name = "optTextColumnCaseUPPER"
        Me.optTextColumnCaseUPPER.OptionValue = New Integer?(2)
        Me.optTextColumnCaseUPPER.Size = New System.Drawing.Size(53, 21)
        Me.optTextColumnCaseUPPER.TabIndex = 1
        Me.optTextColumnCaseUPPER.Text = "UPPER"
        '
        'optTextColumnCaseNone
        '
        Me.optTextColumnCaseNone.Location = New System.Drawing.Point(16, 19)
        Me.optTextColumnCaseNone.Name = "optTextColumnCaseNone"
        Me.optTextColumnCaseNone.OptionValue = New Integer?(1)
        Me.optTextColumnCaseNone.Size = New System.Drawing.Size(47, 21)
        Me.optTextColumnCaseNone.TabIndex = 0
        Me.optTextColumnCaseNone.Text = "NoNe"
        '
        'optTextColumnCaselower
        '
        Me.optTextColumnCaselower.Location = New System.Drawing.Point(131, 19)
        Me.optTextColumnCaselower.Name = "optTextColumnCaselower"
        Me.optTextColumnCaselower.OptionValue = New Integer?(3)
        Me.optTextColumnCaselower.Size = New System.Drawing.Size(44, 21)
        Me.optTextColumnCaselower.TabIndex = 2
        Me.optTextColumnCaselower.Text = "lower"
        '
        'fldDSSupportsSpellChecking
        '
        Me.fldDSSupportsSpellChecking.CaptionOverride = "Supports Spell Checking:"
        Me.fldDSSupportsSpellChecking.DataBindings.Add(New System.Windows.Forms.Binding("Value", Me.FENSALIX_DataSource_ColumnDataTableBindingSource, "SupportsSpellChecking", True))
        Me.fldDSSupportsSpellChecking.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.fldDSSupportsSpellChecking.Location = New System.Drawing.Point(6, 20)
        Me.fldDSSupportsSpellChecking.Name = "fldDSSupportsSpellChecking"
        Me.fldDSSupportsSpellChecking.Size = New System.Drawing.Size(179, 21)
        Me.fldDSSupportsSpellChecking.TabIndex = 0
        '
        'fldDS2
        '
        Me.fldDS2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.fldDS2.DataBindings.Add(New System.Windows.Forms.Binding("Value", Me.FENSALIX_DataSource_ColumnDataTableBindingSource, "DataSource", True))
        Me.fldDS2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.fldDS2.LabelWidth = 180
        Me.fldDS2.Location = New System.Drawing.Point(12, 6)
        Me.fldDS2.Name = "fldDS2"
        Me.fldDS2.Size = New System.Drawing.Size(573, 20)
        Me.fldDS2.TabIndex = 0
        '
        'grpDSAccess
        '
        Me.grpDSAccess.BackColor = System.Drawing.Color.Transparent
        Me.grpDSAccess.BindableValue = Nothing
        Me.grpDSAccess.Controls.Add(Me.fldDSIsRequired)
        Me.grpDSAccess.Controls.Add(Me.fldDSIsHidden)
        Me.grpDSAccess.Controls.Add(Me.fldDSIsReadOnly)
        Me.grpDSAccess.Location = New System.Drawing.Point(6, 243)
        Me.grpDSAccess.Name = "grpDSAccess"
        Me.grpDSAccess.Size = New System.Drawing.Size(219, 103)
        Me.grpDSAccess.TabIndex = 4
        Me.grpDSAccess.Text = "Access Attributes"
        '
        'fldDSIsRequired
        '
        Me.fldDSIsRequired.DataBindings.Add(New System.Windows.Forms.Binding("Value", Me.FENSALIX_DataSource_ColumnDataTableBindingSource, "DBIsRequired", True))
        Me.fldDSIsRequired.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.fldDSIsRequired.LabelWidth = 180
        Me.fldDSIsRequired.Location = New System.Drawing.Point(6, 74)
        Me.fldDSIsRequired.Name = "fldDSIsRequired"
        Me.fldDSIsRequired.Size = New System.Drawing.Size(204, 21)
        Me.fldDSIsRequired.TabIndex = 2
        '
        'fldDSIsHidden
        '
        Me.fldDSIsHidden.DataBindings.Add(New System.Windows.Forms.Binding("Value", Me.FENSALIX_DataSource_ColumnDataTableBindingSource, "IsHiddenField", True))
        Me.fldDSIsHidden.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.fldDSIsHidden.LabelWidth = 180
        Me.fldDSIsHidden.Location = New System.Drawing.Point(6, 20)
        Me.fldDSIsHidden.Name = "fldDSIsHidden"
        Me.fldDSIsHidden.Size = New System.Drawing.Size(204, 21)
        Me.fldDSIsHidden.TabIndex = 0
        '
        'fldDSIsReadOnly
        '
        Me.fldDSIsReadOnly.DataBindings.Add(New System.Windows.Forms.Binding("Value", Me.FENSALIX_DataSource_ColumnDataTableBindingSource, "IsReadOnly", True))
        Me.fldDSIsReadOnly.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.fldDSIsReadOnly.LabelWidth = 180
        Me.fldDSIsReadOnly.Location = New System.Drawing.Point(6, 47)
        Me.fldDSIsReadOnly.Name = "fldDSIsReadOnly"
        Me.fldDSIsReadOnly.Size = New System.Drawing.Size(204, 21)
        Me.fldDSIsReadOnly.TabIndex = 1
        '
        'fldDSC2
        '
        Me.fldDSC2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.fldDSC2.DataBindings.Add(New System.Windows.Forms.Binding("Value", Me.FENSALIX_DataSource_ColumnDataTableBindingSource, "DataSourceColumnName", True))
        Me.fldDSC2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.fldDSC2.LabelWidth = 180
        Me.fldDSC2.Location = New System.Drawing.Point(12, 32)
        Me.fldDSC2.Name = "fldDSC2"
        Me.fldDSC2.Size = New System.Drawing.Size(573, 20)
        Me.fldDSC2.TabIndex = 1
        '
        'grpDSMain
        '
        Me.grpDSMain.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grpDSMain.BackColor = System.Drawing.Color.Transparent
        Me.grpDSMain.BindableValue = Nothing
        Me.grpDSMain.Controls.Add(Me.fldDSMaxTextLength)
        Me.grpDSMain.Controls.Add(Me.Label1)
        Me.grpDSMain.Controls.Add(Me.fldDSCaption)
        Me.grpDSMain.Controls.Add(Me.fldDSFieldWidth)
        Me.grpDSMain.Controls.Add(Me.fldDSDefault)
        Me.grpDSMain.Controls.Add(Me.fldDSAltCaption)
        Me.grpDSMain.Location = New System.Drawing.Point(6, 81)
        Me.grpDSMain.Name = "grpDSMain"
        Me.grpDSMain.Size = New System.Drawing.Size(579, 156)
        Me.grpDSMain.TabIndex = 3
        Me.grpDSMain.Text = "Main Attributes"
        '
        'fldDSMaxTextLength
        '
        Me.fldDSMaxTextLength.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.fldDSMaxTextLength.DataBindings.Add(New System.Windows.Forms.Binding("Value", Me.FENSALIX_DataSource_ColumnDataTableBindingSource, "MaxTextLength", True))
        Me.fldDSMaxTextLength.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.fldDSMaxTextLength.LabelWidth = 180
        Me.fldDSMaxTextLength.Location = New System.Drawing.Point(6, 128)
        Me.fldDSMaxTextLength.Name = "fldDSMaxTextLength"
        Me.fldDSMaxTextLength.Size = New System.Drawing.Size(294, 21)
        Me.fldDSMaxTextLength.TabIndex = 5
        '
        'Label1
        '
        Me.Label1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Location = New System.Drawing.Point(306, 105)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(134, 13)
        Me.Label1.TabIndex = 4
        Me.Label1.Text = "NOTE: 38.71 pixels per cm"
        '
        'fldDSCaption
        '
        Me.fldDSCaption.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.fldDSCaption.AutoWidth = False
        Me.fldDSCaption.CaptionOverride = " Caption"
        Me.fldDSCaption.DataBindings.Add(New System.Windows.Forms.Binding("Value", Me.FENSALIX_DataSource_ColumnDataTableBindingSource, "Caption", True))
        Me.fldDSCaption.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.fldDSCaption.LabelWidth = 180
        Me.fldDSCaption.Location = New System.Drawing.Point(6, 20)
        Me.fldDSCaption.Name = "fldDSCaption"
        Me.fldDSCaption.Size = New System.Drawing.Size(567, 21)
        Me.fldDSCaption.TabIndex = 0
        '
        'fldDSFieldWidth
        '
        Me.fldDSFieldWidth.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.fldDSFieldWidth.DataBindings.Add(New System.Windows.Forms.Binding("Value", Me.FENSALIX_DataSource_ColumnDataTableBindingSource, "FieldWidth", True))
        Me.fldDSFieldWidth.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.fldDSFieldWidth.LabelWidth = 180
        Me.fldDSFieldWidth.Location = New System.Drawing.Point(6, 101)
        Me.fldDSFieldWidth.Name = "fldDSFieldWidth"
        Me.fldDSFieldWidth.Size = New System.Drawing.Size(294, 21)
        Me.fldDSFieldWidth.TabIndex = 3
        '
        'fldDSDefault
        '
        Me.fldDSDefault.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.fldDSDefault.AutoWidth = False
        Me.fldDSDefault.DataBindings.Add(New System.Windows.Forms.Binding("Value", Me.FENSALIX_DataSource_ColumnDataTableBindingSource, "DefaultValue", True))
        Me.fldDSDefault.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.fldDSDefault.LabelWidth = 180
        Me.fldDSDefault.Location = New System.Drawing.Point(6, 74)
        Me.fldDSDefault.Name = "fldDSDefault"
        Me.fldDSDefault.Size = New System.Drawing.Size(567, 21)
        Me.fldDSDefault.TabIndex = 2
        '
        'fldDSAltCaption
        '
        Me.fldDSAltCaption.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.fldDSAltCaption.AutoWidth = False
        Me.fldDSAltCaption.CaptionOverride = "Data Entry Form Caption"
        Me.fldDSAltCaption.DataBindings.Add(New System.Windows.Forms.Binding("Value", Me.FENSALIX_DataSource_ColumnDataTableBindingSource, "AlternativeCaption", True))
        Me.fldDSAltCaption.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.fldDSAltCaption.LabelWidth = 180
        Me.fldDSAltCaption.Location = New System.Drawing.Point(6, 46)
        Me.fldDSAltCaption.Name = "fldDSAltCaption"
        Me.fldDSAltCaption.Size = New System.Drawing.Size(567, 21)
        Me.fldDSAltCaption.TabIndex = 1
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.BackColor = System.Drawing.Color.Transparent
        Me.Label11.Location = New System.Drawing.Point(6, 353)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(92, 13)
        Me.Label11.TabIndex = 6
        Me.Label11.Text = "Descriptive Text: "
        '
        'fldDSDescriptiveText
        '
        Me.fldDSDescriptiveText.AllowMultiLine = True
        Me.fldDSDescriptiveText.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.fldDSDescriptiveText.AutoHeight = False
        Me.fldDSDescriptiveText.AutoWidth = False
        Me.fldDSDescriptiveText.DataBindings.Add(New System.Windows.Forms.Binding("Value", Me.FENSALIX_DataSource_ColumnDataTableBindingSource, "DescriptiveText", True))
        Me.fldDSDescriptiveText.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.fldDSDescriptiveText.LabelWidth = 0
        Me.fldDSDescriptiveText.Location = New System.Drawing.Point(6, 372)
        Me.fldDSDescriptiveText.Margin = New System.Windows.Forms.Padding(10)
        Me.fldDSDescriptiveText.Name = "fldDSDescriptiveText"
        Me.fldDSDescriptiveText.Size = New System.Drawing.Size(579, 157)
        Me.fldDSDescriptiveText.TabIndex = 7
        '
        'fldDSCT2
        '
        Me.fldDSCT2.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.fldDSCT2.ControlTypeOverride = EvlaVan.TorbeRel.VallaDor.FENSALIXFieldType.ComboBox
        Me.fldDSCT2.DataBindings.Add(New System.Windows.Forms.Binding("Value", Me.FENSALIX_DataSource_ColumnDataTableBindingSource, "ColumnType", True))
        Me.fldDSCT2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.fldDSCT2.LabelWidth = 180
        Me.fldDSCT2.Location = New System.Drawing.Point(12, 58)
        Me.fldDSCT2.Name = "fldDSCT2"
        Me.fldDSCT2.Size = New System.Drawing.Size(573, 21)
        Me.fldDSCT2.TabIndex = 2
        '
        'pgUDFValueList
        '
        Me.pgUDFValueList.Controls.Add(Me.grdValueList)
        Me.pgUDFValueList.Location = New System.Drawing.Point(1, 21)
        Me.pgUDFValueList.Name = "pgUDFValueList"
        Me.pgUDFValueList.Padding = New System.Windows.Forms.Padding(3)
        Me.pgUDFValueList.Size = New System.Drawing.Size(591, 486)
        Me.pgUDFValueList.TabStop = True
        Me.pgUDFValueList.Text = "UDF Values"
        '
        'grdValueList
        '
        Me.grdValueList.AllowDefaultViews = EvlaVan.TorbeRel.VallaDor.DefaultViewSettingsOptions.True
        Me.grdValueList.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grdValueList.BackColor = System.Drawing.Color.Transparent
        Me.grdValueList.BulkUpdatesCommand.IsEnabled = False
        Me.grdValueList.BulkUpdatesCommand.IsVisible = False
        Me.grdValueList.DisplayDataSourceOptionsCommand.IsEnabled = False
        Me.grdValueList.DisplayDataSourceOptionsCommand.IsVisible = False
        Me.grdValueList.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grdValueList.Location = New System.Drawing.Point(6, 6)
        Me.grdValueList.Name = "grdValueList"
        Me.grdValueList.NewRecordCommand.DataEntryFormName = "FENSALIXDataSourceOptionDetails_UserDefinedMaintenanceDetails"
        Me.grdValueList.Size = New System.Drawing.Size(579, 474)
        Me.grdValueList.SizeColumnstoFitGrid = True
        Me.grdValueList.TabIndex = 0
        Me.grdValueList.ViewDetailsCommand.DataEntryFormName = ""
        Me.grdValueList.ViewSettingsCommand.AllowChangeColumns = False
        Me.grdValueList.ViewSettingsCommand.AllowConditionalFormatting = False
        Me.grdValueList.ViewSettingsCommand.AllowSavingLoadingViews = False
        Me.grdValueList.ViewSettingsCommand.AllowSettingsRestoreDefault = False
        '
        'pgAdvanced
        '
        Me.pgAdvanced.Controls.Add(Me.grpAdditionalValidation)
        Me.pgAdvanced.Location = New System.Drawing.Point(1, 21)
        Me.pgAdvanced.Name = "pgAdvanced"
        Me.pgAdvanced.Padding = New System.Windows.Forms.Padding(3)
        Me.pgAdvanced.Size = New System.Drawing.Size(591, 486)
        Me.pgAdvanced.TabStop = True
        Me.pgAdvanced.Text = "Advanced"
        '
        'grpAdditionalValidation
        '
        Me.grpAdditionalValidation.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grpAdditionalValidation.BackColor = System.Drawing.Color.Transparent
        Me.grpAdditionalValidation.BindableValue = Nothing
        Me.grpAdditionalValidation.Controls.Add(Me.FensalixRegExValidationPanel1)
        Me.grpAdditionalValidation.Location = New System.Drawing.Point(6, 6)
        Me.grpAdditionalValidation.Name = "grpAdditionalValidation"
        Me.grpAdditionalValidation.Size = New System.Drawing.Size(579, 474)
        Me.grpAdditionalValidation.TabIndex = 4
        Me.grpAdditionalValidation.Text = "Additional Validation"
        '
        'FensalixRegExValidationPanel1
        '
        Me.FensalixRegExValidationPanel1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.FensalixRegExValidationPanel1.Location = New System.Drawing.Point(6, 20)
        Me.FensalixRegExValidationPanel1.Name = "FensalixRegExValidationPanel1"
        Me.FensalixRegExValidationPanel1.Size = New System.Drawing.Size(567, 388)
        Me.FensalixRegExValidationPanel1.TabIndex = 0
        '
        'FENSALIXDataSourceColumnOptionsDetailsForm
        '
        Me.ClientSize = New System.Drawing.Size(602, 610)
        Me.ContextType = EvlaVan.TorbeRel.BrivaBex.ContextType.NoContext
        Me.Controls.Add(Me.tabOptions)
        Me.DisplayFullAuditDetails = EvlaVan.TorbeRel.VallaDor.FullAuditDetails.Yes
        Me.Name = "FENSALIXDataSourceColumnOptionsDetailsForm"
        Me.ShowDetailsToolbar = True
        Me.Controls.SetChildIndex(Me.DetailsToolbar, 0)
        Me.Controls.SetChildIndex(Me.tabOptions, 0)
        CType(Me.FENSALIXDataSourceColumnOptionsDataTableBindingSource, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grpMain, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpMain.ResumeLayout(False)
        Me.grpMain.PerformLayout()
        CType(Me.grpAccess, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpAccess.ResumeLayout(False)
        Me.grpAccess.PerformLayout()
        CType(Me.grpText, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpText.ResumeLayout(False)
        CType(Me.grpUDF, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpUDF.ResumeLayout(False)
        CType(Me.grpLookupType, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpLookupType.ResumeLayout(False)
        CType(Me.tabOptions, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabOptions.ResumeLayout(False)
        Me.pgDetails.ResumeLayout(False)
        CType(Me.FENSALIX_DataSource_ColumnDataTableBindingSource, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pagDescriptiveTextOverride.ResumeLayout(False)
        Me.pgColumnInfo.ResumeLayout(False)
        Me.pgColumnInfo.PerformLayout()
        CType(Me.grdDSText, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grdDSText.ResumeLayout(False)
        CType(Me.grpTextCase, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpTextCase.ResumeLayout(False)
        CType(Me.grpDSAccess, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpDSAccess.ResumeLayout(False)
        CType(Me.grpDSMain, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpDSMain.ResumeLayout(False)
        Me.grpDSMain.PerformLayout()
        Me.pgUDFValueList.ResumeLayout(False)
        Me.pgAdvanced.ResumeLayout(False)
        CType(Me.grpAdditionalValidation, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpAdditionalValidation.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents FENSALIXDataSourceColumnOptionsDataTableBindingSource As System.Windows.Forms.BindingSource
    Friend WithEvents fldCaption As FENSALIXField
    Friend WithEvents fldAlternativeCaption As FENSALIXField
    Friend WithEvents fldDefaultValue As FENSALIXField
    Friend WithEvents fldFieldWidth As FENSALIXField
    Friend WithEvents fldTextCase As FENSALIXField
    Friend WithEvents grpMain As FENSALIXGroupBox
    Friend WithEvents grpAccess As FENSALIXGroupBox
    Friend WithEvents fldIsReadOnly As FENSALIXField
    Friend WithEvents fldIsHidden As FENSALIXField
    Friend WithEvents fldIsRequired As FENSALIXField
    Friend WithEvents grpText As FENSALIXGroupBox
    Friend WithEvents fldSpelling As FENSALIXField
    Friend WithEvents grpUDF As FENSALIXGroupBox
    Friend WithEvents fldUDFTextFormat As FENSALIXField
    Friend WithEvents fldPermissions As FENSALIXField
    Friend WithEvents tabOptions As FENSALIXTab
    Friend WithEvents pgDetails As Janus.Windows.UI.Tab.UITabPage
    Friend WithEvents pgColumnInfo As Janus.Windows.UI.Tab.UITabPage
    Friend WithEvents pgUDFValueList As Janus.Windows.UI.Tab.UITabPage
    Friend WithEvents FENSALIX_DataSource_ColumnDataTableBindingSource As System.Windows.Forms.BindingSource
    Friend WithEvents grpTextCase As FENSALIXGroupBox
    Friend WithEvents optTextColumnCaseGlobal As FENSALIXRadioButton
    Friend WithEvents optTextColumnCaseMixed As FENSALIXRadioButton
    Friend WithEvents optTextColumnCaseUPPER As FENSALIXRadioButton
    Friend WithEvents optTextColumnCaseNone As FENSALIXRadioButton
    Friend WithEvents optTextColumnCaselower As FENSALIXRadioButton
    Friend WithEvents fldDSAltCaption As FENSALIXField
    Friend WithEvents fldDSCT2 As FENSALIXField
    Friend WithEvents fldDSSupportsSpellChecking As FENSALIXField
    Friend WithEvents fldDSIsReadOnly As FENSALIXField
    Friend WithEvents fldDSIsRequired As FENSALIXField
    Friend WithEvents fldDSIsHidden As FENSALIXField
    Friend WithEvents fldDSDefault As FENSALIXField
    Friend WithEvents fldDSCaption As FENSALIXField
    Friend WithEvents fldDSC2 As FENSALIXField
    Friend WithEvents fldDS2 As FENSALIXField
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents fldDSDescriptiveText As FENSALIXField
    Friend WithEvents grdValueList As FENSALIXWinDataGrid
    Friend WithEvents lblFieldWidthNote As System.Windows.Forms.Label
    Friend WithEvents fldDSFieldWidth As FENSALIXField
    Friend WithEvents grdDSText As FENSALIXGroupBox
    Friend WithEvents grpDSAccess As FENSALIXGroupBox
    Friend WithEvents grpDSMain As FENSALIXGroupBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents fldDS1 As FENSALIXField
    Friend WithEvents fldDSC1 As FENSALIXField
    Friend WithEvents fldDSCT1 As FENSALIXField
    Friend WithEvents IsHiddenContextPicker As FENSALIXContextStringPicker
    Friend WithEvents lblContext3 As System.Windows.Forms.Label
    Friend WithEvents IsRequiredContextPicker As FENSALIXContextStringPicker
    Friend WithEvents lblContext2 As System.Windows.Forms.Label
    Friend WithEvents IsReadOnlyContextPicker As FENSALIXContextStringPicker
    Friend WithEvents lblContext1 As System.Windows.Forms.Label
    Friend WithEvents pgAdvanced As Janus.Windows.UI.Tab.UITabPage
    Friend WithEvents grpAdditionalValidation As FENSALIXGroupBox
    Friend WithEvents grpLookupType As FENSALIXGroupBox
    Friend WithEvents optLookupTypeDataSourceLookup As FENSALIXRadioButton
    Friend WithEvents optLookupTypeValueList As FENSALIXRadioButton
    Friend WithEvents optLookupTypeNone As FENSALIXRadioButton
    Friend WithEvents LookupDataSourceColumnNameFensalixField As FENSALIXField
    Friend WithEvents LookupDataSourceIDFensalixField As FENSALIXField
    Friend WithEvents ListOfValuesFensalixTooltip As FENSALIXTooltip
    Friend WithEvents FensalixRegExValidationPanel1 As FENSALIXRegExValidationPanel
    Friend WithEvents LookupDataViewIDFensalixField As FENSALIXField
    Friend WithEvents fldMaxTextLength As FENSALIXField
    Friend WithEvents fldDSMaxTextLength As FENSALIXField
    Friend WithEvents pagDescriptiveTextOverride As Janus.Windows.UI.Tab.UITabPage
    Friend WithEvents fldDescriptiveTextOverride As FENSALIXField

End Class
