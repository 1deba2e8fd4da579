' Edits the options row for one data source column. It pairs that row with the column's definition
' row and uses the definition to decide which option fields are editable. InitialiseFormForDataRow
' sets everything up in a fixed order: the context pickers, the lookup-type radio buttons, the
' default value control, control read-only states, bindings, the user-defined value list, the
' regex panel and the data-view lookup. When the user picks a different lookup type,
' StoreLookupType writes the choice to the row, then SetupListValuesControls and
' ConfigureDefaultValueField run again. Picker selections are not bound, so
' EnsureDataBindingsAreWritten copies them into the row before the base write.
Imports System.ComponentModel
Imports EvlaVan.TorbeRel.VallaDor

Public Class FENSALIXDataSourceColumnOptionsDetailsForm
    Inherits FENSALIXDataSourceColumnOptionsDetailsFormInner

#Region " Public properties and Methods"

    ''' <summary>
    ''' Read when the form is shown and in SetupListValuesControls, so it must be set before the
    ''' form is initialised and shown.
    ''' </summary>
    Public Property ShowOnlyAdvancedTab As Boolean = False

    ''' <summary>
    ''' Runs after the base shown handling. When ShowOnlyAdvancedTab is set, it selects the advanced
    ''' page and hides every other tab page found under this form.
    ''' </summary>
    Protected Overrides Sub OnShown(e As EventArgs)
        MyBase.OnShown(e)

        ' If only showing the advanced tab
        If ShowOnlyAdvancedTab Then
            '--- select advanced tab and hide all other tabs
            tabOptions.SelectedTab = pgAdvanced
            ' pgAdvanced is selected before the other pages are hidden, so the selection never
            ' lands on a hidden page.
            For Each tab As Janus.Windows.UI.Tab.UITabPage In FENSALIXFormLibrary.GetAllChildControls(Of Janus.Windows.UI.Tab.UITabPage)(Me, True)
                If tab IsNot pgAdvanced Then
                    tab.TabVisible = False
                End If
            Next
        End If

    End Sub

    ''' <summary>
    ''' Returns the first row of the DataSource table, so that table must hold a row whenever a
    ''' DataSet is present. Returns Nothing when there is no DataSet.
    ''' </summary>
    Public ReadOnly Property DataSourceRow As FENSALIX_DataSourceRow
        Get
            If DataSet IsNot Nothing Then
                Return DataSet.DataSource(0)
            Else
                Return Nothing
            End If
        End Get
    End Property

    ''' <summary>
    ''' Cache for DataSourceColumnRow. It is keyed on the column name of the current DataRow.
    ''' </summary>
    Dim m_rowDSColumn As FENSALIX_DataSource_ColumnRow = Nothing
    ''' <summary>
    ''' Looks up the column definition row lazily and reuses it while DataRow names the same column,
    ''' ignoring case. For example, a cached row for "Name" is kept when DataRow holds "NAME". When
    ''' DataRow becomes Nothing, the cache is cleared.
    ''' </summary>
    Public ReadOnly Property DataSourceColumnRow As FENSALIX_DataSource_ColumnRow
        Get
            If DataRow Is Nothing Then
                m_rowDSColumn = Nothing
            ElseIf m_rowDSColumn Is Nothing OrElse Not String.Equals(m_rowDSColumn.DataSourceColumnName, DataRow.DataSourceColumnName, StringComparison.OrdinalIgnoreCase) Then
                '--- get new datasource column row
                m_rowDSColumn = FindDataSourceColumn(DataRow)
            End If
            Return m_rowDSColumn
        End Get
    End Property

    ''' <summary>
    ''' False when no definition row was found. Every UDF-dependent property and read-only check
    ''' below builds on this.
    ''' </summary>
    Protected Overridable ReadOnly Property IsUserDefinedField As Boolean
        Get
            Return DataSourceColumnRow IsNot Nothing AndAlso FENSALIXFieldLibrary.IsUserDefinedField(DataSourceColumnRow.DataSourceColumnName)
        End Get
    End Property

    ''' <summary>
    ''' Depends on the live radio state, so its value follows the user's lookup-type choice as soon
    ''' as the radio changes.
    ''' </summary>
    Protected Overridable ReadOnly Property IsUserDefinedFieldWithValueListLookup As Boolean
        Get
            Return IsUserDefinedField AndAlso optLookupTypeValueList.Checked
        End Get
    End Property

    ''' <summary>
    ''' Like the value-list check, it reads the radio button directly, so callers must read it after
    ''' the radio buttons are set.
    ''' </summary>
    Protected Overridable ReadOnly Property IsUserDefinedFieldWithValueDataSourceLookup As Boolean
        Get
            Return IsUserDefinedField AndAlso optLookupTypeDataSourceLookup.Checked
        End Get
    End Property

#End Region

#Region "    Form Load and Overrides"

    ''' <summary>
    ''' Does nothing and does not call the base implementation.
    ''' </summary>
    Protected Overrides Sub OnCreateDataSet(e As FENSALIXCreateDataSetEventArgs)

    End Sub

    ''' <summary>
    ''' The order matters. The lookup radio buttons are set before ConfigureDefaultValueField and
    ''' SetupListValuesControls because both read the radio state through the IsUserDefinedField...
    ''' properties. The pickers are initialised before ConfigureControls because the picker enable
    ''' methods do nothing until a picker is initialised.
    ''' </summary>
    Public Overrides Sub InitialiseFormForDataRow(ByVal Row As FENSALIX_DataSource_Column_OptionsRow, ByVal MakeFieldsReadOnly As Boolean)
        MyBase.InitialiseFormForDataRow(Row, MakeFieldsReadOnly)

        With Row
            ' Each picker starts from the context string stored on the row and is limited to this
            ' form's single data source ID, so DataSourceRow must be available here.
            IsHiddenContextPicker.Initialise(.IsHiddenScreenContext, "", New Guid() {DataSourceRow.DataSourceID.GetValueOrDefault()})
            IsReadOnlyContextPicker.Initialise(.IsReadOnlyScreenContext, "", New Guid() {DataSourceRow.DataSourceID.GetValueOrDefault()})
            IsRequiredContextPicker.Initialise(.IsRequiredScreenContext, "", New Guid() {DataSourceRow.DataSourceID.GetValueOrDefault()})
        End With

        '--- set lookup type
        If DataRow.IsListOfVals.GetValueOrDefault Then
            ' The value-list flag wins over a stored lookup data source. A row with IsListOfVals
            ' True and a LookupDataSourceID set still opens as a value list.
            optLookupTypeValueList.Checked = True
        ElseIf DataRow.LookupDataSourceID.HasValue Then
            optLookupTypeDataSourceLookup.Checked = True
        Else
            optLookupTypeNone.Checked = True
        End If

        '--- configure default value field
        ConfigureDefaultValueField(Row, False)

        '--- configure displayed controls
        ConfigureControls()

        '--- setup column-specific settings and data bindings
        InitialiseFormForDataSourceColumnRow(DataSourceColumnRow, MakeFieldsReadOnly)

        '--- setup values list-control
        SetupListValuesControls()

        '--- setup UDF group
        grpUDF.Visible = IsUserDefinedField

        ' Also re-run whenever the advanced tab is selected, so the panel reflects the current
        ' rows at that point.
        FensalixRegExValidationPanel1.InitialiseForDataSourceColumnOptions(DataSourceColumnRow, DataRow)

        '--- setup lookup data view field
        SetupLookupDataView()
    End Sub

    ''' <summary>
    ''' First makes every field on the column info page read-only. Then it reopens the caption,
    ''' alternative caption and descriptive text fields only when system help may be edited.
    ''' </summary>
    Protected Overridable Sub InitialiseFormForDataSourceColumnRow(ByVal Row As FENSALIX_DataSource_ColumnRow, ByVal MakeFieldsReadOnly As Boolean)
        '--- set column info tab to read only
        For Each ctlField In FENSALIXFormLibrary.GetAllChildControls(pgColumnInfo, False)
            ' Controls on the page that are not FENSALIXField are left untouched.
            Dim fldData = TryCast(ctlField, FENSALIXField)
            If fldData IsNot Nothing Then
                fldData.IsReadOnlyOverride = True
            End If
        Next
        fldDSCaption.IsReadOnlyOverride = Not FENSALIX_HelpTopicDataTable.AllowEditSystemHelp
        fldDSAltCaption.IsReadOnlyOverride = Not FENSALIX_HelpTopicDataTable.AllowEditSystemHelp
        fldDSDescriptiveText.IsReadOnlyOverride = Not FENSALIX_HelpTopicDataTable.AllowEditSystemHelp

        '--- set up option values
        optTextColumnCaseNone.OptionValue = 1
        ' The option values are assigned before binding, so the bound text-case value 1 to 5
        ' selects the matching radio button (1 None, 2 UPPER, 3 lower, 4 Mixed, 5 Global).
        optTextColumnCaseUPPER.OptionValue = 2
        optTextColumnCaselower.OptionValue = 3
        optTextColumnCaseMixed.OptionValue = 4
        optTextColumnCaseGlobal.OptionValue = 5

        '--- set data binding for this row
        Call FENSALIXBindingSourceLibrary.SetDatasourceBinding(Me, Row, DataSet, MakeFieldsReadOnly)

        '--- hard code these to disabled
        optTextColumnCaselower.Enabled = False
        ' The text-case radios are disabled after binding, so they show the bound value but can
        ' never change it.
        optTextColumnCaseMixed.Enabled = False
        optTextColumnCaseNone.Enabled = False
        optTextColumnCaseUPPER.Enabled = False
        optTextColumnCaseGlobal.Enabled = False

    End Sub

    ''' <summary>
    ''' Shows or hides the controls for each lookup type. When the lookup type is not a value list,
    ''' it removes this column's user-defined values from the DataSet. Switching away from a value
    ''' list therefore drops the grid entries that are held in the DataSet.
    ''' </summary>
    Protected Overridable Sub SetupListValuesControls()
        Dim blnIsValueList = IsUserDefinedFieldWithValueListLookup
        Dim blnIsDataSourceLookup = IsUserDefinedFieldWithValueDataSourceLookup

        '--- set tabs state
        fldUDFTextFormat.Visible = Not blnIsValueList AndAlso Not blnIsDataSourceLookup
        ' The text format field is shown only when neither lookup type is active. Its read-only
        ' state follows the row's IsListOfVals flag, not the radio button.
        fldUDFTextFormat.IsReadOnlyOverride = GetIsFieldUDFTextFormatReadOnly()
        ' The value list page stays hidden in advanced-only mode even for a value-list field.
        pgUDFValueList.TabVisible = If(ShowOnlyAdvancedTab, False, blnIsValueList)

        '--- data source lookup fields
        LookupDataSourceIDFensalixField.Visible = blnIsDataSourceLookup
        ' The lookup source fields become required only while they are visible, so a hidden, blank
        ' lookup field produces no validation error.
        LookupDataSourceIDFensalixField.IsRequiredFieldOverride = blnIsDataSourceLookup
        LookupDataSourceColumnNameFensalixField.Visible = blnIsDataSourceLookup
        LookupDataSourceColumnNameFensalixField.IsRequiredFieldOverride = blnIsDataSourceLookup
        LookupDataViewIDFensalixField.Visible = blnIsDataSourceLookup

        '--- set state of lookup fields
        If blnIsValueList Then
            ' LoadValueGrid reads DataRow.DataSourceID.Value, so a value-list row must have a data
            ' source ID.
            LoadValueGrid()
        Else
            ' This also runs for columns that are not user-defined, because both flags are then
            ' False.
            DataSet.RemoveUDFValuesForDataSourceColumn(DataRow.DataSourceColumnName)
        End If
    End Sub

    ''' <summary>
    ''' Binds the grid to the whole lookup-values table, but through a view filtered to this data
    ''' source ID and column name. New rows get those keys from grdValueList_CustomDefaultValues, so
    ''' they stay inside the view.
    ''' </summary>
    Protected Overridable Sub LoadValueGrid()
        '--- get all UDF values for this DS ID and column name
        Dim tblUserDefinedFieldLookupValues = DataSet.UserDefinedFieldLookupValues
        ' Value throws when DataSourceID is empty, so this is only reached for rows that carry an
        ' ID.
        Dim dvUDFLookupValues As FENSALIXDataViewDataSet = tblUserDefinedFieldLookupValues.GetDataViewForDataSource(DataRow.DataSourceID.Value, DataRow.DataSourceColumnName)

        '--- set data source on grdValueList
        grdValueList.SetDataSource(tblUserDefinedFieldLookupValues, dvUDFLookupValues)
    End Sub

    ''' <summary>
    ''' When system help may be edited, it first looks for the definition in the form's own Columns
    ''' table, comparing names with the = operator. Otherwise, or when nothing matches there, it
    ''' loads the definition by data source ID and column name. The result can still be Nothing.
    ''' </summary>
    Protected Overridable Function FindDataSourceColumn(ByVal rowDSColumnOption As FENSALIX_DataSource_Column_OptionsRow) As FENSALIX_DataSource_ColumnRow
        Dim rowDSColumn As FENSALIX_DataSource_ColumnRow = Nothing
        If FENSALIX_HelpTopicDataTable.AllowEditSystemHelp Then
            rowDSColumn = DataSet.Columns.Select().Where(Function(r) r.DataSourceColumnName = rowDSColumnOption.DataSourceColumnName).FirstOrDefault
        End If
        If rowDSColumn Is Nothing Then
            Call FENSALIXObjectFactory.CreateObject(Of FENSALIX_DataSource_ColumnDataTable)()

            '--- try and get system DS column for given DS column option
            rowDSColumn = FENSALIX_DataSource_ColumnDataTable.LoadForDataSourceColumnName(rowDSColumnOption.DataSourceID.Value, rowDSColumnOption.DataSourceColumnName)

            '--- If we have a system column for this user-defined column, then
            '    ensure that it is marked as readonly
            If rowDSColumn IsNot Nothing AndAlso _
               (rowDSColumnOption.ColumnType.GetValueOrDefault = ColumnType.ReadOnlyColumn OrElse _
                rowDSColumnOption.ColumnType.GetValueOrDefault = ColumnType.ReadOnlyColumn) AndAlso _
               Not rowDSColumn.IsReadOnly.GetValueOrDefault Then
                ' Forcing IsReadOnly here makes GetIsFieldIsReadOnlyReadOnly lock the IsReadOnly
                ' checkbox for this column.
                rowDSColumn.IsReadOnly = True

                '--- don't save the row just marked, but ensure changes are not written to the DB
                rowDSColumn.AcceptChanges()
            End If
        End If

        Return rowDSColumn
    End Function

    ''' <summary>
    ''' Picks the default value control type in priority order. A read-only default gives Label. A
    ''' value-list UDF or a column with a LookupType gives ComboBox. A column that is not
    ''' user-defined takes its own control type with some remapping. Any other UDF gives Label.
    ''' ShouldInitialiseControl is False during initial load, where binding fills the control later,
    ''' and True after a lookup-type change, where the control must be rebuilt at once.
    ''' </summary>
    Protected Overridable Sub ConfigureDefaultValueField(ByVal Row As FENSALIX_DataSource_Column_OptionsRow, ByVal ShouldInitialiseControl As Boolean)
        Dim blnIsReadOnly = GetIsFieldDefaultValueReadOnly()
        If blnIsReadOnly Then
            fldDefaultValue.ControlTypeOverride = FENSALIXFieldType.Label
        ElseIf IsUserDefinedFieldWithValueListLookup OrElse _
        DataSourceColumnRow.LookupType.HasValue Then
            ' DataSourceColumnRow is dereferenced here, so this branch requires a found definition
            ' row.
            fldDefaultValue.ControlTypeOverride = FENSALIXFieldType.ComboBox
        ElseIf Not IsUserDefinedField Then
            fldDefaultValue.ControlTypeOverride = FENSALIXFieldLibrary.GetControlType(DataSourceColumnRow)
            ' The remapping applies to the column's own type. For example, a Memo column gets a
            ' Label default, and a lookup ID combo becomes a lookup control combo.
            Select Case fldDefaultValue.ControlTypeOverride
                Case FENSALIXFieldType.LookupIDComboBox
                    fldDefaultValue.ControlTypeOverride = FENSALIXFieldType.LookupControlComboBox
                Case FENSALIXFieldType.PictureBox, FENSALIXFieldType.Memo, FENSALIXFieldType.RichTextBox, FENSALIXFieldType.webbrowser, FENSALIXFieldType.RadioButton
                    fldDefaultValue.ControlTypeOverride = FENSALIXFieldType.Label
            End Select
        Else
            fldDefaultValue.ControlTypeOverride = FENSALIXFieldType.Label
        End If

        '--- for date columns show the find button on the default value field, unless it is read only
        fldDefaultValue.ShowFindButtonOverride = Not blnIsReadOnly AndAlso String.Compare(DataSourceColumnRow.CodeDataType, "System.DateTime", StringComparison.OrdinalIgnoreCase) = 0

        '--- reset the control back to unfilled state
        If ShouldInitialiseControl Then
            ' The reset clears the old control before InitialiseControl recreates it with the new
            ' ControlTypeOverride and the row's DefaultValue column.
            fldDefaultValue.ResetControl()

            '--- initialise the control with the appropriate data
            fldDefaultValue.InitialiseControl(Row.Table.DefaultValueColumn, False, Row)
        End If
    End Sub

    ''' <summary>
    ''' Nothing is configured when no definition row exists, so the fields keep their designer
    ''' state. Each context picker's enable method runs right after its checkbox's read-only flag is
    ''' set, because the picker state reads that flag.
    ''' </summary>
    Protected Overridable Sub ConfigureControls()
        If DataSourceColumnRow IsNot Nothing Then
            '--- configure the standard displayed controls

            fldAlternativeCaption.IsReadOnlyOverride = False
            fldCaption.IsReadOnlyOverride = False
            fldFieldWidth.IsReadOnlyOverride = False
            fldDefaultValue.IsReadOnlyOverride = GetIsFieldDefaultValueReadOnly()
            fldIsHidden.IsReadOnlyOverride = GetIsFieldIsHiddenReadOnly()
            ' The picker is disabled, and its contexts cleared, unless the IsHidden checkbox is
            ' editable and the row's IsHiddenField is True.
            SetIsHiddenContextPickerEnabledState()
            fldIsReadOnly.IsReadOnlyOverride = GetIsFieldIsReadOnlyReadOnly()
            SetIsReadOnlyContextPickerEnabledState()
            fldIsRequired.IsReadOnlyOverride = GetIsFieldIsRequiredReadOnly()
            SetIsRequiredContextPickerEnabledState()
            fldPermissions.IsReadOnlyOverride = GetIsFieldPermissionsReadOnly()
            fldSpelling.IsReadOnlyOverride = GetIsFieldSpellingReadOnly()
            fldTextCase.IsReadOnlyOverride = GetIsFieldTextCaseReadOnly()
            ' The lookup-type radio group is enabled only for user-defined fields.
            grpLookupType.Enabled = Not GetIsFieldUDFIsListReadOnly()
            LookupDataSourceIDFensalixField.IsReadOnlyOverride = GetIsFieldUDFIsLookupReadOnly()
            LookupDataSourceColumnNameFensalixField.IsReadOnlyOverride = GetIsFieldUDFIsLookupReadOnly()
            LookupDataViewIDFensalixField.IsReadOnlyOverride = GetIsFieldUDFIsLookupReadOnly()

            '--- fields on the UDF tab
            fldUDFTextFormat.IsReadOnlyOverride = GetIsFieldUDFTextFormatReadOnly()

            '--- max text length field
            fldMaxTextLength.IsReadOnlyOverride = GetIsFieldMaxTextLengthReadOnly()
        End If
    End Sub

    ''' <summary>
    ''' The context pickers are not data-bound, so their selections are copied onto the row here
    ''' before the base writes the bindings. NoBlank turns a null stored value into "", and a value
    ''' is assigned only when it differs from the picker, so a null value with an empty selection
    ''' leaves the row untouched.
    ''' </summary>
    Public Overrides Function EnsureDataBindingsAreWritten() As FENSALIXBrokenRulesList
        With DataRow
            If Not FENSALIXBlankLibrary.NoBlank(.IsHiddenScreenContext, "").Equals(IsHiddenContextPicker.SelectedContexts) Then
                .IsHiddenScreenContext = IsHiddenContextPicker.SelectedContexts
            End If
            If Not FENSALIXBlankLibrary.NoBlank(.IsReadOnlyScreenContext, "").Equals(IsReadOnlyContextPicker.SelectedContexts) Then
                .IsReadOnlyScreenContext = IsReadOnlyContextPicker.SelectedContexts
            End If
            If Not FENSALIXBlankLibrary.NoBlank(.IsRequiredScreenContext, "").Equals(IsRequiredContextPicker.SelectedContexts) Then
                .IsRequiredScreenContext = IsRequiredContextPicker.SelectedContexts
            End If
        End With
        Return MyBase.EnsureDataBindingsAreWritten()
    End Function
#End Region

#Region "    Form Controls State"

    ''' <summary>
    ''' Locked when the definition is already read-only or is not a DB column. A missing ColumnType
    ''' counts as the enum's default value.
    ''' </summary>
    Protected Overridable Function GetIsFieldIsReadOnlyReadOnly() As Boolean
        With Me.DataSourceColumnRow
            Return .IsReadOnly.GetValueOrDefault OrElse .ColumnType.GetValueOrDefault <> ColumnType.DBColumn
        End With
    End Function

    Protected Overridable Function GetIsFieldIsRequiredReadOnly() As Boolean
        With Me.DataSourceColumnRow
            ' GetValueOrDefault(True) treats an unknown primary-key flag as a key. A column with
            ' IsPrimaryKey null therefore has its Required option locked.
            Return .DBIsRequired.GetValueOrDefault OrElse .ColumnType.GetValueOrDefault <> ColumnType.DBColumn OrElse .IsPrimaryKey.GetValueOrDefault(True)
        End With
    End Function

    ''' <summary>
    ''' Both conditions are required: the feature flag and the data source's AllowColumnPermissions.
    ''' A null AllowColumnPermissions counts as False.
    ''' </summary>
    Private ReadOnly Property PermissionsRequiredFieldAvailable As Boolean
        Get
            ' get whether the datasource allows writing to the permissions required field
            If FENSALIXFeatures.AllowEndUserToEnableDisableFieldLevelPermissionsOnColumns Then
                '--- get the Datasource options
                Return DataSourceRow.AllowColumnPermissions.GetValueOrDefault
            Else
                Return False
            End If
        End Get
    End Property

    ''' <summary>
    ''' Permission editing is allowed only for DB or read-only columns whose AllowPermissions is
    ''' Selected, and only when the permissions field is available. Every other column type returns
    ''' False.
    ''' </summary>
    Protected Overridable Function AllowEditingOfPermissionsRequiredForSpecifiedColumnRow() As Boolean
        With Me.DataSourceColumnRow
            If .ColumnType.GetValueOrDefault = ColumnType.DBColumn OrElse .ColumnType.GetValueOrDefault = ColumnType.ReadOnlyColumn OrElse .ColumnType.GetValueOrDefault = ColumnType.ReadOnlyColumn OrElse .ColumnType.GetValueOrDefault = ColumnType.ReadOnlyColumn Then
                Return .AllowPermissions.GetValueOrDefault = AllowPermissions.Selected AndAlso PermissionsRequiredFieldAvailable
            End If

        End With
        Return False
    End Function

    Protected Overridable Function GetIsFieldPermissionsReadOnly() As Boolean
        Return Not AllowEditingOfPermissionsRequiredForSpecifiedColumnRow()
    End Function

    ''' <summary>
    ''' Spelling is locked when the column already supports spell checking, is not a DB column, or
    ''' has a CodeDataType other than System.String.
    ''' </summary>
    Protected Overridable Function GetIsFieldSpellingReadOnly() As Boolean
        With Me.DataSourceColumnRow
            Return .SupportsSpellChecking.GetValueOrDefault OrElse .ColumnType.GetValueOrDefault <> ColumnType.DBColumn OrElse String.Compare(.CodeDataType, "System.String", StringComparison.OrdinalIgnoreCase) <> 0
        End With
    End Function

    ''' <summary>
    ''' Only System.String columns, compared ignoring case, may change their maximum text length.
    ''' </summary>
    Protected Overridable Function GetIsFieldMaxTextLengthReadOnly() As Boolean
        Return String.Compare(DataSourceColumnRow.CodeDataType, "System.String", StringComparison.OrdinalIgnoreCase) <> 0
    End Function

    ''' <summary>
    ''' Text case is editable only for DB columns of type System.String.
    ''' </summary>
    Protected Overridable Function GetIsFieldTextCaseReadOnly() As Boolean
        With Me.DataSourceColumnRow
            Return .ColumnType.GetValueOrDefault <> ColumnType.DBColumn OrElse String.Compare(.CodeDataType, "System.String", StringComparison.OrdinalIgnoreCase) <> 0
        End With
    End Function

    Protected Overridable Function GetIsFieldUDFIsListReadOnly() As Boolean
        Return Not IsUserDefinedField
    End Function

    Protected Overridable Function GetIsFieldUDFIsLookupReadOnly() As Boolean
        Return Not IsUserDefinedField
    End Function

    Protected Overridable Function GetIsFieldUDFTextFormatReadOnly() As Boolean
        ' Editable only for a user-defined field whose row is not a value list. A null
        ' IsListOfVals counts as not a list, and a missing DataRow gives read-only.
        Return Not (IsUserDefinedField AndAlso DataRow IsNot Nothing AndAlso DataRow.IsListOfVals.GetValueOrDefault = False)
    End Function

    Protected Overridable Function GetIsFieldIsHiddenReadOnly() As Boolean
        ' A definition that is already hidden locks the IsHidden option. A null flag leaves it
        ' editable.
        Return DataSourceColumnRow.IsHiddenField.GetValueOrDefault
    End Function

    ''' <summary>
    ''' Default values are locked for columns that are not DB columns and for byte-array columns,
    ''' which the code recognises by the name "System.Byte()".
    ''' </summary>
    Protected Overridable Function GetIsFieldDefaultValueReadOnly() As Boolean
        With Me.DataSourceColumnRow
            Return .ColumnType.GetValueOrDefault <> ColumnType.DBColumn OrElse String.Compare(.CodeDataType, "System.Byte()", StringComparison.OrdinalIgnoreCase) = 0
        End With
    End Function

#End Region

#Region "    Data Transform"

    ''' <summary>
    ''' Each value in the grid is edited in its own details form, created with this form passed in.
    ''' </summary>
    Private Sub grdValueList_CreateDetailsForm(sender As Object, e As BrivaBexDetailsFormEventArgs) Handles grdValueList.CreateDetailsForm
        e.DetailsForm = FENSALIXObjectFactory.CreateObject(Of FENSALIXDataSourceColumnOptionsUserDefinedFieldValueDetails)(Me)
    End Sub

    ''' <summary>
    ''' Stamps new value rows with the current data source and column, so they fall inside the
    ''' filtered view built by LoadValueGrid.
    ''' </summary>
    Private Sub grdValueList_CustomDefaultValues(sender As Object, e As FENSALIXDataRowEventArgs) Handles grdValueList.CustomDefaultValues
        With DirectCast(e.Row, FENSALIX_UserDefinedFieldLookupValuesRow)
            '--- force new values to be for the currently selected user-defined field on this form
            .DataSourceID = DataRow.DataSourceID
            .DataSourceColumnName = DataRow.DataSourceColumnName
        End With
    End Sub

    ''' <summary>
    ''' Writes the checked radio button to the row. The value-list and none choices clear all three
    ''' lookup source fields. The data-source-lookup choice keeps whatever lookup source values the
    ''' row already holds.
    ''' </summary>
    Private Sub StoreLookupType()
        If optLookupTypeValueList.Checked Then
            DataRow.IsListOfVals = True

            ' added to stop missing fld search options when switching between value list and datasource lookup
            DataRow.LookupDataSourceID = Nothing
            DataRow.LookupDataSourceColumnName = Nothing
            DataRow.LookupDataViewID = Nothing

        ElseIf optLookupTypeDataSourceLookup.Checked Then
            DataRow.IsListOfVals = False
        Else
            DataRow.IsListOfVals = False
            DataRow.LookupDataSourceID = Nothing
            DataRow.LookupDataSourceColumnName = Nothing
            DataRow.LookupDataViewID = Nothing
        End If
    End Sub

    ''' <summary>
    ''' The handler fires for the button being unchecked as well as the one being checked. Acting
    ''' only on the checked sender means a switch is processed once. It is also skipped during row
    ''' initialisation and before the form's handle exists.
    ''' </summary>
    Private Sub optLookupTypeX_CheckedChanged(sender As Object, e As EventArgs) Handles optLookupTypeDataSourceLookup.CheckedChanged, optLookupTypeNone.CheckedChanged, optLookupTypeValueList.CheckedChanged
        If Not IsInitialisingFormForDataRow AndAlso Me.Created Then
            Dim optLookupType = TryCast(sender, FENSALIXRadioButton)
            If optLookupType IsNot Nothing AndAlso optLookupType.Checked Then
                '--- configure table data to reflect what combination of radio buttons is selected
                Call StoreLookupType()

                '--- enable and disable lookup type-specific controls as appropriate
                Call SetupListValuesControls()

                '--- configure the default value field
                Call ConfigureDefaultValueField(DataRow, True)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Grid edits happen in a separate table view, so the edit flag is set here by hand.
    ''' </summary>
    Private Sub grdValueList_DataChanged(ByVal sender As Object, ByVal e As EventArgs) Handles grdValueList.DataChanged
        '--- mark the data on this form as edited
        HasUserEditedData = True

        '--- if default value field is a combo-box then update the dropdown list of values
        '    (this is because if the grid of UDF values changes) then the lookup on the combo
        '     will need to be reloaded.
        If TypeOf fldDefaultValue.DataControl Is FENSALIXMultiColumnCombo AndAlso DataSet IsNot Nothing Then
            ' Only a multi-column combo has a value list to refresh. A Label default is left
            ' alone.
            fldDefaultValue.ReloadDropDownList()
        End If
    End Sub

    Private Sub fldIsHidden_ValueChanged(ByVal sender As Object, ByVal e As EventArgs) Handles fldIsHidden.ValueChanged
        SetIsHiddenContextPickerEnabledState()
    End Sub
    ''' <summary>
    ''' Enabled only when the IsHidden checkbox is editable and the row's IsHiddenField is True.
    ''' Disabling clears the selection, so the next EnsureDataBindingsAreWritten stores "" on the
    ''' row. For example, unticking IsHidden empties IsHiddenScreenContext on save.
    ''' </summary>
    Private Sub SetIsHiddenContextPickerEnabledState()
        ' Skipped until the picker has been initialised, such as for value-change events raised
        ' while binding, before InitialiseFormForDataRow reaches the pickers.
        If IsHiddenContextPicker.IsInitialised Then
            ' should be enabled if the fldIsHidden checkbox is ticked and allowed to be editable
            IsHiddenContextPicker.Enabled = Not fldIsHidden.IsReadOnlyOverride AndAlso DataRow.IsHiddenField.GetValueOrDefault
            If Not IsHiddenContextPicker.Enabled Then
                ' If disabled then clear all selected contexts
                IsHiddenContextPicker.SelectedContexts = ""
            End If
        End If
    End Sub
    Private Sub fldIsReadOnly_ValueChanged(ByVal sender As Object, ByVal e As EventArgs) Handles fldIsReadOnly.ValueChanged
        SetIsReadOnlyContextPickerEnabledState()
    End Sub
    ''' <summary>
    ''' Same rule as the hidden picker, using the IsReadOnly checkbox and the row's IsReadOnly flag.
    ''' </summary>
    Private Sub SetIsReadOnlyContextPickerEnabledState()
        If IsReadOnlyContextPicker.IsInitialised Then
            ' should be enabled if the fldIsReadOnly checkbox is ticked and allowed to be editable
            IsReadOnlyContextPicker.Enabled = Not fldIsReadOnly.IsReadOnlyOverride AndAlso DataRow.IsReadOnly.GetValueOrDefault
            If Not IsReadOnlyContextPicker.Enabled Then
                ' If disabled then clear all selected contexts
                IsReadOnlyContextPicker.SelectedContexts = ""
            End If
        End If
    End Sub
    Private Sub fldIsRequired_ValueChanged(ByVal sender As Object, ByVal e As EventArgs) Handles fldIsRequired.ValueChanged
        SetIsRequiredContextPickerEnabledState()
    End Sub
    ''' <summary>
    ''' Same rule again, using the IsRequired checkbox and the row's IsRequiredField flag.
    ''' </summary>
    Private Sub SetIsRequiredContextPickerEnabledState()
        If IsRequiredContextPicker.IsInitialised Then
            ' should be enabled if the fldIsRequired checkbox is ticked and allowed to be editable
            IsRequiredContextPicker.Enabled = Not fldIsRequired.IsReadOnlyOverride AndAlso DataRow.IsRequiredField.GetValueOrDefault
            If Not IsRequiredContextPicker.Enabled Then
                ' If disabled then clear all selected contexts
                IsRequiredContextPicker.SelectedContexts = ""
            End If
        End If
    End Sub

    ''' <summary>
    ''' Picker selections are not bound, so a change would not otherwise mark the form as edited.
    ''' </summary>
    Private Sub IsHiddenContextPicker_SelectedContextChanged(sender As Object) Handles IsHiddenContextPicker.SelectedContextChanged
        HasUserEditedData = True
    End Sub
    Private Sub IsReadOnlyContextPicker_SelectedContextChanged(sender As Object) Handles IsReadOnlyContextPicker.SelectedContextChanged
        HasUserEditedData = True
    End Sub
    Private Sub IsRequiredContextPicker_SelectedContextChanged(sender As Object) Handles IsRequiredContextPicker.SelectedContextChanged
        HasUserEditedData = True
    End Sub

#End Region

#Region "   Validation"

    ''' <summary>
    ''' The regex panel's broken rules are appended to the base rules, so both sets are reported
    ''' together.
    ''' </summary>
    Protected Friend Overrides Function ValidateForm() As FENSALIXBrokenRulesList
        ' Output the RegExBrokenRule
        Dim blrRuleList As FENSALIXBrokenRulesList = MyBase.ValidateForm()

        blrRuleList.AddRange(FensalixRegExValidationPanel1.ValidatePanel())
        Return blrRuleList
    End Function

#End Region
    ''' <summary>
    ''' Re-initialises the regex panel each time the advanced page is selected, picking up the
    ''' current definition and options rows.
    ''' </summary>
    Private Sub tabOptions_SelectedTabChanged(sender As Object, e As Janus.Windows.UI.Tab.TabEventArgs) Handles tabOptions.SelectedTabChanged
        If e.Page Is pgAdvanced Then
            ' Initialise the RegExPanel if the page is selected
            FensalixRegExValidationPanel1.InitialiseForDataSourceColumnOptions(DataSourceColumnRow, DataRow)
        End If
    End Sub

#Region "UDF Lookups"
    ''' <summary>
    ''' Reloads the column choices for the new lookup source and rebuilds the data-view lookup. Only
    ''' while the user is typing is the column picked automatically, and only when exactly one
    ''' primary-key column exists. For example, a source with one key column selects it, while a
    ''' composite key of two columns leaves the field unchanged.
    ''' </summary>
    Private Sub LookupDataSourceIDFensalixField_ValueChanged(sender As Object, e As EventArgs) Handles LookupDataSourceIDFensalixField.ValueChanged

        LookupDataSourceColumnNameFensalixField.ReloadDropDownList()
        SetupLookupDataView()

        If LookupDataSourceIDFensalixField.IsUserEnteringValue Then

            Dim storeFensalixLookup As FENSALIXLookup = LookupDataSourceColumnNameFensalixField.Lookup

            If storeFensalixLookup IsNot Nothing Then

                Dim storeFENSALIX_DataSource_ColumnDataTable As FENSALIX_DataSource_ColumnDataTable = TryCast(storeFensalixLookup.DataTable, FENSALIX_DataSource_ColumnDataTable)

                ' Loads the rows from the lookup's view into its table, so the primary-key search
                ' below sees the new source's columns.
                storeFENSALIX_DataSource_ColumnDataTable.Load(storeFensalixLookup.DataView)

                Dim rowsFound As IEnumerable(Of FENSALIX_DataSource_ColumnRow) = storeFENSALIX_DataSource_ColumnDataTable.Select.Where(Function(r) r.IsPrimaryKey.GetValueOrDefault)

                If rowsFound.Count = 1 Then
                    LookupDataSourceColumnNameFensalixField.Value = rowsFound.ElementAtOrDefault(0).DataSourceColumnName
                End If
            End If
        End If

    End Sub

    ''' <summary>
    ''' Builds the choices for the lookup data view. It keeps views of the chosen data source that
    ''' are both saved and shared and that include a filter, columns or a sort order, with the three
    ''' include tests grouped in brackets so they are ORed together and then ANDed with the other
    ''' filters.
    ''' </summary>
    Private Sub SetupLookupDataView()
        Dim storeDataSourceID As Guid? = Nothing

        ' A blank data source value leaves the ID unset instead of attempting the Guid conversion.
        If Not FENSALIXBlankLibrary.IsBlank(LookupDataSourceIDFensalixField.Value) Then
            storeDataSourceID = CType(LookupDataSourceIDFensalixField.Value, Guid)
        End If

        Dim store_DataViewDataTable As FENSALIX_DataViewDataTable = FENSALIXObjectFactory.CreateObject(Of FENSALIX_DataViewDataTable)(Me)

        Dim dvs = FENSALIXDataViewDataSet.CreateDataViewDefault(store_DataViewDataTable)

        'Select only data views for this DataSource
        dvs.Filters.SetColumnFilter(store_DataViewDataTable.DataSourceIDColumn, storeDataSourceID.GetValueOrDefault())

        'Select only those views that are Saved and Shared
        dvs.Filters.SetColumnFilter(store_DataViewDataTable.IsSavedViewColumn, True)
        dvs.Filters.SetColumnFilter(store_DataViewDataTable.IsSharedViewColumn, True)

        'Now Use Brackets to Enter Filters for if Columns and Sort Order are Included
        dvs.Filters.StartBracketBlock()

        'Select filter criteria      Or              Include columns            Or              Include sort order
        dvs.Filters.AddRow(LogicAndOr.And, store_DataViewDataTable.IncludesFilterColumn, FilterOperator.OperatorEquals, True, False)
        dvs.Filters.AddRow(LogicAndOr.Or, store_DataViewDataTable.IncludesColumnsColumn, FilterOperator.OperatorEquals, True, False)
        dvs.Filters.AddRow(LogicAndOr.Or, store_DataViewDataTable.IncludesSortOrderColumn, FilterOperator.OperatorEquals, True, False)

        dvs.Filters.EndBracketBlock()

        ' Remove the Conditional Formatting from the DataView
        Call dvs.Columns.EnsureColumnIsSelected(False, False, store_DataViewDataTable.IncludesConditionalFormattingColumn)

        ' The new lookup replaces any previous one on the field, so the view list always matches
        ' the current data source value.
        Dim fensalixLookupDataViews = New FENSALIXLookup(store_DataViewDataTable, dvs)

        LookupDataViewIDFensalixField.Lookup = fensalixLookupDataViews

    End Sub
#End Region
End Class
