' Edits one system setting row in a details form and picks the input control from the setting's
' type name. InitialiseFormForDataRow first sets enablement from the row's user-change flag. It
' then lets the base class load the row, fills and shows the control for that type, adjusts the
' layout for one multiline case, and points the help button at a topic. ValidateForm reads back
' whichever control that type uses, writes it into DataRow and ends the edit, then defers to the
' base validation. The restore-default button and the change handlers act on the same controls,
' and the handlers mark the form edited only outside initialisation.
Imports EvlaVan.TorbeRel.VallaDor

Public Class TorbeRelSettingsDetailsForm

    ''' <summary>
    ''' Runs InitializeComponent first so the definition fields exist before their read-only
    ''' override is set.
    ''' </summary>
    Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        'Don't allow the fields to be edited if not in DEVELOPMENT
        Dim bAllowFieldsToBeEdited As Boolean = Not FENSALIXEnvironmentLibrary.IsDevelopmentEnvironment
        ' The flag is True outside development, so the six definition fields below are read-only
        ' there and editable only in a development environment.
        cfcCode.IsReadOnlyOverride = bAllowFieldsToBeEdited
        cfcDescription.IsReadOnlyOverride = bAllowFieldsToBeEdited
        cfcDetailedDescription.IsReadOnlyOverride = bAllowFieldsToBeEdited
        cfcDetailedDescriptionOptions.IsReadOnlyOverride = bAllowFieldsToBeEdited
        cfcSystemSettingArea.IsReadOnlyOverride = bAllowFieldsToBeEdited
        cfcSettingType.IsReadOnlyOverride = bAllowFieldsToBeEdited

    End Sub

    ''' <summary>
    ''' Fills the value controls for one setting row. The type name from SystemSettingTypeID picks
    ''' the branch, and each branch sets the visibility of every value control so controls shown for
    ''' a previous row are hidden again.
    ''' </summary>
    Public Overrides Sub InitialiseFormForDataRow(ByVal Row As FENSALIX_SystemSettingsRow, MakeFieldsReadOnly As Boolean)

        ' With no row, enablement stays as the designer or an earlier row left it.
        If Not IsNothing(Row) Then
            ' UserCanChange is nullable, and a null value is treated as False by If, so editing is
            ' disabled here; the HasValue check further down then leaves it alone.
            If (Row.UserCanChange) Then
                mccboSetting.Enabled = True
                cboSetting.Enabled = True
                txtConfirmSetting.Enabled = True
                txtSetting.Enabled = True
                btnRestoreDefault.Enabled = True
            Else
                mccboSetting.Enabled = False
                cboSetting.Enabled = False
                txtConfirmSetting.Enabled = False
                txtSetting.Enabled = False
                btnRestoreDefault.Enabled = False
            End If
        End If

        ' DataRow is only read after this base call; the lines above use the Row argument instead.
        MyBase.InitialiseFormForDataRow(Row, MakeFieldsReadOnly)

        ' Clearing both lists drops the previous row's items, so a branch that does not rebind a
        ' combo cannot show stale entries.
        cboSetting.DataSource = Nothing
        mccboSetting.DataSource = Nothing

        'lblValue (bit of a wasteful way to toggle between bold and normal)
        If DataRow.CanBeBlank Then
            lblValue.Font = New Font(lblValue.Font, FontStyle.Regular)
        Else
            lblValue.Font = New Font(lblValue.Font, FontStyle.Bold)
        End If

        ' Any type name not matched below, such as number, falls to Case Else and is edited in the
        ' plain text box.
        Select Case FENSALIX_SystemSettingsDataTable.GetSystemSettingTypeName(Row.SystemSettingTypeID, Nothing)
            Case "date"
                ' A missing value puts the date field into its null state instead of assigning
                ' Nothing, because the control always holds a date.
                If IsNothing(DataRow.Value) Then
                    'A Date/Time always contains something - so don't pass Nothing
                    fldDateTime.IsNullDate = True
                Else
                    ' A date is only assigned when the field is not already null; text that CDate
                    ' cannot parse raises and is swallowed, leaving the previous date shown.
                    If fldDateTime.IsNullDate = False Then
                        Try
                            fldDateTime.Value = CDate(DataRow.Value)
                        Catch ex As Exception
                            'Leave the Date Time field as is
                        End Try
                    End If
                End If

                cboSetting.Visible = False
                txtConfirmSetting.Visible = False
                txtSetting.Visible = False
                lblConfirmSetting.Visible = False
                txtSetting.PasswordChar = ""
                mccboSetting.Visible = False
                cboColourPicker.Visible = False
                fldDateTime.Visible = True
            Case "options"
                'HINT - this is if there is a list of limited options.

                '******************************** LookupParameters not used anymore

                Dim SystemSettingOptions As FENSALIX_SystemSettingOptionDataTable = FENSALIXObjectFactory.CreateObject(Of FENSALIX_SystemSettingOptionDataTable)()
                ' The option list shows Description to the user, stores SettingOption, sorts by
                ' SettingOption and is restricted to this setting's own options.
                Dim dvSystemSettingOptionss As FENSALIXDataViewDataSet = FENSALIXDataViewDataSet.CreateDataView(SystemSettingOptions)
                dvSystemSettingOptionss.Columns.AddDBColumns(False, False)

                ' Add any additional columns you need in the dropdown
                ' In this case we should set the Parameter NOT the Code into the DB, it can change.
                ' But for a user to see we will display the Description
                ' Therefore we need to add the SystemSettingOptionID, SettingOption to the DataViewDataSet
                dvSystemSettingOptionss.Columns.EnsureColumnsAreSelected(True, False, SystemSettingOptions.SettingOptionColumn, SystemSettingOptions.DescriptionColumn)

                dvSystemSettingOptionss.SortOrders.SetColumnsSortOrder(SortDirection.Ascending, SystemSettingOptions.SettingOptionColumn)

                'Only get the options that relate to this system setting
                dvSystemSettingOptionss.Filters.SetColumnFilter(SystemSettingOptions.SystemSettingIDColumn, Row.SystemSettingID)

                ' Loads after the filter and sort are set, so only this setting's options reach
                ' the table.
                SystemSettingOptions.TableAdapter.Load(SystemSettingOptions, dvSystemSettingOptionss)

                ' An optional setting gets an extra entry with an empty description and no
                ' SettingOption, so the user can choose no value.
                If DataRow.CanBeBlank Then
                    Dim RowToAdd As FENSALIX_SystemSettingOptionRow = SystemSettingOptions.NewRowWithDefaults()
                    RowToAdd.SystemSettingOptionID = New Guid()
                    RowToAdd.Description = ""
                    RowToAdd.SettingOption = Nothing
                    SystemSettingOptions.AddRow(RowToAdd)
                End If

                ' Set datasource in ComboBox
                cboSetting.DataSource = SystemSettingOptions
                ' The user sees Description, while SelectedValue and the saved Value come from
                ' SettingOption.
                cboSetting.DisplayMember = "Description"
                cboSetting.ValueMember = "SettingOption"

                ' With no stored value the selection is set to an empty string rather than
                ' Nothing.
                If Not Row.Value Is Nothing Then
                    cboSetting.SelectedValue = Row.Value
                Else
                    cboSetting.SelectedValue = ""
                End If

                cboSetting.Visible = True
                txtConfirmSetting.Visible = False
                txtSetting.Visible = False
                lblConfirmSetting.Visible = False
                txtSetting.PasswordChar = ""
                mccboSetting.Visible = False
                cboColourPicker.Visible = False
                fldDateTime.Visible = False
            Case "boolean"
                ' Booleans use an in-memory two-row table; its columns have no set type, so they
                ' hold strings, and a stored Value of "1" matches the row shown as Yes.
                Dim dataTableNode As DataTable = New DataTable
                Dim valueColumn As DataColumn = New DataColumn("Value")
                Dim descColumn As DataColumn = New DataColumn("Description")
                dataTableNode.Columns.Add(valueColumn)
                dataTableNode.Columns.Add(descColumn)
                dataTableNode.Rows.Add(0, "No")
                dataTableNode.Rows.Add(1, "Yes")

                ' Set datasource in ComboBox
                cboSetting.DataSource = dataTableNode
                cboSetting.DisplayMember = "Description"
                cboSetting.ValueMember = "Value"

                ' A missing value becomes an empty-string selection, the same as the options
                ' branch.
                cboSetting.SelectedValue = IIf(Row.Value Is Nothing, "", Row.Value)

                cboSetting.Visible = True
                txtConfirmSetting.Visible = False
                txtSetting.Visible = False
                lblConfirmSetting.Visible = False
                txtSetting.PasswordChar = ""
                mccboSetting.Visible = False
                cboColourPicker.Visible = False
                fldDateTime.Visible = False

            Case "encrypted"
                ' Both boxes start with the same decrypted text, so an untouched pair passes the
                ' match check in ValidateForm.
                txtConfirmSetting.Text = FENSALIXDataEncryption.AESDecryptString(DataRow.EncryptedSetting)
                txtSetting.Text = FENSALIXDataEncryption.AESDecryptString(DataRow.EncryptedSetting)

                cboSetting.Visible = False
                txtConfirmSetting.Visible = True
                txtSetting.Visible = True
                lblConfirmSetting.Visible = True
                ' Only the main box is masked; the confirm box shows its text.
                txtSetting.PasswordChar = "*"
                mccboSetting.Visible = False
                cboColourPicker.Visible = False
                fldDateTime.Visible = False

            Case "lookup"
                'It's a lookup so populate a combobox from the Lookup Values based on the DataSource in the row
                If DataRow.LookupDataSourceID.HasValue Then
                    ' The entity name is the lookup data source's table name with DataTable
                    ' removed, then resolved back to a data source by that name; dt is only
                    ' created when that lookup finds one.
                    Dim entityName As String = FENSALIXMetaData.GetDataSource(DataRow.LookupDataSourceID.Value).GetDataTableName().ToString.Replace("DataTable", "")
                    Dim lookupDescriptionColumn As String = DataRow.LookupDescriptionColumn
                    Dim lookupValueColumn As String = DataRow.LookupValueColumn

                    'Code based heavily on form_LoadList

                    '****************************** LookupParameters not used anymore.

                    Dim ds As FENSALIXDataSourceDataSet = FENSALIXMetaData.FindDataSource(entityName)
                    Dim dt As FENSALIXDataTable = Nothing
                    If Not ds Is Nothing Then
                        dt = FENSALIXDataTableFactory.CreateDataTable(ds, True)
                    End If

                    Dim dv As FENSALIXDataViewDataSet = FENSALIXDataViewDataSet.CreateDataView(dt)
                    ' Primary key columns are always selected; the description column is the
                    ' configured one when given, otherwise the data source's own description
                    ' columns.
                    dv.Columns.AddPKColumns()

                    If Not lookupDescriptionColumn Is Nothing AndAlso lookupDescriptionColumn <> "" Then
                        dv.Columns.EnsureColumnIsSelected(True, False, dt.Columns(lookupDescriptionColumn))
                    Else
                        'Lookup the "Description"
                        dv.Columns.AddDescriptionColumns(True)
                    End If

                    ' Each recognised status column that the table has is selected and filtered,
                    ' so only active, enabled, available or current rows appear; a table without
                    ' these columns adds no filter.
                    If Not IsNothing(dt.Columns("Active")) Then
                        dv.Columns.EnsureColumnIsSelected(False, False, "Active")
                        dv.Filters.SetColumnFilter("Active", GetType(Boolean), True, FilterOperator.OperatorEquals)
                    End If

                    If Not IsNothing(dt.Columns("Enabled")) Then
                        dv.Columns.EnsureColumnIsSelected(False, False, "Enabled")
                        dv.Filters.SetColumnFilter("Enabled", GetType(Boolean), True, FilterOperator.OperatorEquals)
                    End If

                    If Not IsNothing(dt.Columns("Available")) Then
                        dv.Columns.EnsureColumnIsSelected(False, False, "Available")
                        dv.Filters.SetColumnFilter("Available", GetType(Boolean), True, FilterOperator.OperatorEquals)
                    End If

                    If Not IsNothing(dt.Columns("IsAvailable")) Then
                        dv.Columns.EnsureColumnIsSelected(False, False, "IsAvailable")
                        dv.Filters.SetColumnFilter("IsAvailable", GetType(Boolean), True, FilterOperator.OperatorEquals)
                    End If

                    If Not IsNothing(dt.Columns("IsCurrent")) Then
                        dv.Columns.EnsureColumnIsSelected(False, False, "IsCurrent")
                        dv.Filters.SetColumnFilter("IsCurrent", GetType(Boolean), True, FilterOperator.OperatorEquals)
                    End If

                    ' Obsolete is the one flag filtered on False, so obsolete rows are left out.
                    If Not IsNothing(dt.Columns("Obsolete")) Then
                        dv.Columns.EnsureColumnIsSelected(False, False, "Obsolete")
                        dv.Filters.SetColumnFilter("Obsolete", GetType(Boolean), False, FilterOperator.OperatorEquals)
                    End If

                    If Not IsNothing(dt.Columns("IsEnabled")) Then
                        dv.Columns.EnsureColumnIsSelected(False, False, "IsEnabled")
                        dv.Filters.SetColumnFilter("IsEnabled", GetType(Boolean), True, FilterOperator.OperatorEquals)
                    End If

                    'Modifications from form_List
                    dt.TableAdapter.Load(dt, dv)

                    ' With a configured value column the combo stores that column; otherwise the
                    ' two-argument lookup decides the stored value.
                    If lookupValueColumn <> "" Then
                        FENSALIXLookupFieldLibrary.LoadComboBox(mccboSetting, New FENSALIXLookup(dt, dv, lookupValueColumn))
                    Else
                        FENSALIXLookupFieldLibrary.LoadComboBox(mccboSetting, New FENSALIXLookup(dt, dv))
                    End If

                ElseIf Not DataRow.LookupColumnsDataSourceID Is Nothing Then

                    'Get the Properties for this lookup
                    Dim tempLookupDataSourceID As Guid = FENSALIXDataTypeConverter.Convert(DataRow.LookupDataSourceID, FENSALIXTypeLibrary.GuidType)

                    'Code based heavily on form_LoadList
                    Dim LookupTable As FENSALIX_DataSource_ColumnDataTable = FENSALIXObjectFactory.CreateObject(Of FENSALIX_DataSource_ColumnDataTable)()
                    ' Lists the columns of the data source named by LookupColumnsDataSourceID,
                    ' shown by caption in ascending order, with the column name as the stored
                    ' value.
                    Dim dvLookup As FENSALIXDataViewDataSet = FENSALIXDataViewDataSet.CreateDataView(LookupTable)

                    dvLookup.Columns.EnsureColumnsAreSelected(False, False, LookupTable.DataSourceColumnNameColumn, LookupTable.DataSourceIDColumn)

                    dvLookup.Columns.EnsureColumnIsSelected(True, False, LookupTable.CaptionColumn)
                    dvLookup.Filters.SetColumnFilter(LookupTable.DataSourceIDColumn, DataRow.LookupColumnsDataSourceID)

                    dvLookup.SortOrders.SetColumnSortOrder(SortDirection.Ascending, LookupTable.CaptionColumn)

                    FENSALIXLookupFieldLibrary.LoadComboBox(mccboSetting, New FENSALIXLookup(LookupTable, dvLookup, LookupTable.DataSourceColumnNameColumn))

                End If

                ' A missing value forces an empty selection; otherwise the stored value is selected.
                If Row.Value Is Nothing Then
                    ' A missing value selects an empty string, as in the other combo branches.
                    mccboSetting.SelectedValue = ""
                Else
                    mccboSetting.SelectedValue = Row.Value
                End If

                cboSetting.Visible = False
                txtConfirmSetting.Visible = False
                txtSetting.Visible = False
                lblConfirmSetting.Visible = False
                txtSetting.PasswordChar = ""
                mccboSetting.Visible = True
                cboColourPicker.Visible = False
                fldDateTime.Visible = False

            Case Else
                ' Plain text and number settings show Value as typed; numbers are only checked as
                ' integers in ValidateForm.
                txtSetting.Text = Row.Value
                cboSetting.Visible = False
                txtConfirmSetting.Visible = False
                txtSetting.Visible = True
                lblConfirmSetting.Visible = False
                txtSetting.PasswordChar = ""
                mccboSetting.Visible = False
                cboColourPicker.Visible = False
                fldDateTime.Visible = False

        End Select

        ' One specific setting code holds a long key, so its boxes become multiline and the
        ' confirm label and description panels move down to make room. Every other code restores
        ' single-line sizes and the usual positions, so the layout does not carry over when the
        ' form is initialised for another row.
        If Row.Code = "DocuSignPrivateKeyBytes" Then
            txtSetting.Multiline = True
            txtSetting.Height = 75
            txtConfirmSetting.Multiline = True
            txtConfirmSetting.Height = 75
            txtConfirmSetting.Location = New Point(128, 193)
            lblConfirmSetting.Location = New Point(9, 200)
            cfcDetailedDescription.Height = 60
            cfcDetailedDescription.Location = New Point(9, 272)
            cfcDetailedDescriptionOptions.Height = 50
            cfcDetailedDescriptionOptions.Location = New Point(9, 335)
        Else
            txtSetting.Multiline = False
            txtSetting.Height = 21
            txtConfirmSetting.Multiline = False
            txtConfirmSetting.Height = 21
            txtConfirmSetting.Location = New Point(128, 141)
            lblConfirmSetting.Location = New Point(9, 145)
            cfcDetailedDescription.Height = 117
            cfcDetailedDescription.Location = New Point(9, 168)
            cfcDetailedDescriptionOptions.Height = 76
            cfcDetailedDescriptionOptions.Location = New Point(9, 291)
        End If


        ' Set the READ_ONLY/EDITABLE status 
        If Row.UserCanChange.HasValue Then
            ' Only a non-null UserCanChange overrides enablement here, and it also covers the date
            ' field, which the earlier block does not touch.
            cboSetting.Enabled = Row.UserCanChange
            txtConfirmSetting.Enabled = Row.UserCanChange
            txtSetting.Enabled = Row.UserCanChange
            fldDateTime.Enabled = Row.UserCanChange
        End If

        ' The restore-default button is placed on the details toolbar.
        DetailsToolbar.AddCustomButtons(btnRestoreDefault)

        'Add Help Link This has to be both on the form and in all of the detail / list forms

        'Get the FENSALIX_HelpTopic for the System Setting Area
        Dim TypedDataTableFENSALIX_HelpTopic As FENSALIX_HelpTopicDataTable = FENSALIXObjectFactory.CreateObject(Of FENSALIX_HelpTopicDataTable)()
        Dim DataViewDataSetFENSALIX_HelpTopic As FENSALIXDataViewDataSet = FENSALIXDataViewDataSet.CreateDataView(TypedDataTableFENSALIX_HelpTopic)

        DataViewDataSetFENSALIX_HelpTopic.Columns.AddPKColumns()

        ' The first lookup matches a help topic whose ID equals the setting's area ID, with
        ' GetValueOrDefault used when the area is missing.
        DataViewDataSetFENSALIX_HelpTopic.Filters.SetColumnFilter(TypedDataTableFENSALIX_HelpTopic.HelpTopicIDColumn, DataRow.SystemSettingAreaID.GetValueOrDefault)

        TypedDataTableFENSALIX_HelpTopic.Load(DataViewDataSetFENSALIX_HelpTopic)

        ' If no topic matches the area, the filters are cleared and the topic whose original file
        ' name is SystemSettingsHelp is loaded instead.
        If TypedDataTableFENSALIX_HelpTopic.Count = 0 Then
            DataViewDataSetFENSALIX_HelpTopic.Filters.RemoveAllNonUserExpressions()
            DataViewDataSetFENSALIX_HelpTopic.Filters.SetColumnFilter(TypedDataTableFENSALIX_HelpTopic.OriginalFileNameColumn, "SystemSettingsHelp", FilterOperator.OperatorEquals)
            TypedDataTableFENSALIX_HelpTopic.Load(DataViewDataSetFENSALIX_HelpTopic)
        End If

        'Get the first one - there should only be 1 at most
        Dim FENSALIX_HelpTopicRow As FENSALIX_HelpTopicRow = TypedDataTableFENSALIX_HelpTopic.Select().FirstOrDefault

        If Not IsNothing(FENSALIX_HelpTopicRow) Then
            ' The URL is the topic ID, then .htm, then the setting code as an anchor; a code of
            ' MaxUsers gives the ID followed by .htm#MaxUsers.
            btnHelp.HelpTopicURL = FENSALIX_HelpTopicRow.HelpTopicID.GetValueOrDefault().ToString() & ".htm" & "#" & Row.Code
            btnHelp.Visible = True
        Else
            btnHelp.Visible = False
        End If

    End Sub

    ''' <summary>
    ''' Copies the visible control's value into DataRow by setting type and ends the edit. Rules
    ''' broken here are returned at once, and the base validation runs only when this step passes;
    ''' any exception, such as a failed conversion, becomes a single broken rule carrying its
    ''' message.
    ''' </summary>
    Protected Friend Overrides Function ValidateForm() As FENSALIXBrokenRulesList

        Dim brokenRulesList As New FENSALIXBrokenRulesList()

        Try

            Select Case FENSALIX_SystemSettingsDataTable.GetSystemSettingTypeName(DataRow.SystemSettingTypeID, Nothing)
                Case "number"
                    ' A required number left blank stops here, and Exit Select skips the write, so
                    ' DataRow keeps its old value.
                    If Not DataRow.CanBeBlank AndAlso FENSALIXBlankLibrary.IsBlankIgnoreSpaces(txtSetting.Text) Then
                        brokenRulesList.Add("Value can not be blank")
                        Exit Select
                    End If

                    If txtSetting.Text = "" Then
                        DataRow.Value = Nothing
                    Else
                        ' CInt rounds and normalises the text, so 12.6 is stored as 13 and " 7" as
                        ' 7; text that is not a number throws into the Catch below.
                        DataRow.Value = CInt(txtSetting.Text).ToString
                    End If
                    DataRow.EndEdit()

                Case "date"
                    ' A required date in its null state is rejected before anything is written.
                    If Not DataRow.CanBeBlank AndAlso FENSALIXBlankLibrary.IsNull(fldDateTime.Value) Then
                        brokenRulesList.Add("Value can not be blank")
                        Exit Select
                    End If

                    If fldDateTime.IsNullDate Then
                        DataRow.Value = Nothing
                    Else
                        ' The date is stored as text through CStr, so its format follows the
                        ' current culture.
                        DataRow.Value = CStr(fldDateTime.Value)
                    End If
                    DataRow.EndEdit()

                Case "options", "boolean"
                    'HINT - this is for boolean, or where there is a list of limited options.

                    If Not DataRow.CanBeBlank AndAlso FENSALIXBlankLibrary.IsNull(cboSetting.SelectedValue) Then
                        brokenRulesList.Add("Value cannot be blank")
                        Exit Select
                    End If

                    ' For an optional setting a null selection clears Value; otherwise the
                    ' selected SettingOption, or the boolean's 0 or 1, is saved as text.
                    If DataRow.CanBeBlank AndAlso FENSALIXBlankLibrary.IsNull(cboSetting.SelectedValue) Then
                        DataRow.Value = Nothing
                    Else
                        'If a selection has been made from the drop list, set the value to this selection
                        DataRow.Value = CStr(cboSetting.SelectedValue)
                    End If
                    DataRow.EndEdit()

                Case "encrypted"
                    ' The two entries must match; only then is the text encrypted into
                    ' EncryptedSetting, and Value is not touched for this type.
                    If txtSetting.Text = txtConfirmSetting.Text Then

                        DataRow.EncryptedSetting = FENSALIXDataEncryption.AESEncryptString(txtSetting.Text)
                        DataRow.EndEdit()
                    Else
                        brokenRulesList.Add("Value does not match Confirm Setting")
                    End If

                Case "lookup"
                    If Not DataRow.CanBeBlank AndAlso FENSALIXBlankLibrary.IsNull(mccboSetting.SelectedValue) Then
                        brokenRulesList.Add("Value cannot be blank")
                        Exit Select
                    End If

                    ' When the colour picker is visible, its integer value is stored as Value and
                    ' a colour description becomes the display text.
                    If cboColourPicker.Visible Then

                        DataRow.Value = CStr(cboColourPicker.Value.Value)

                        Dim thisColour As Drawing.Color = Drawing.Color.FromArgb(cboColourPicker.Value.GetValueOrDefault)

                        DataRow.LookupSettingToDisplay = FENSALIXColourLibrary.GetColourDescription(thisColour)

                    Else

                        ' An optional lookup with no selection clears both Value and its display
                        ' text; with a selection the selected key is stored.
                        If DataRow.CanBeBlank AndAlso FENSALIXBlankLibrary.IsNull(mccboSetting.SelectedValue) Then
                            DataRow.Value = Nothing
                            DataRow.LookupSettingToDisplay = Nothing
                        ElseIf Not FENSALIXBlankLibrary.IsNull(mccboSetting.SelectedValue) Then
                            'If a selection has been made from the drop list, set the value to this selection
                            DataRow.Value = mccboSetting.SelectedValue.ToString

                            ' Data-source lookups use the combo's text as the display value; the
                            ' column-list lookup uses the Caption field of the selected row.
                            If DataRow.LookupDataSourceID.HasValue Then
                                If Not mccboSetting.Text Is Nothing Then
                                    DataRow.LookupSettingToDisplay = mccboSetting.Text.ToString
                                End If
                            Else
                                ' For this one setting code the display text is not set, so
                                ' LookupSettingToDisplay keeps what it already held.
                                If DataRow.Code = "AWSBucketRegion" Then
                                    'Do not set mccboSetting as the text as it will only contain region, not the displaycode
                                Else
                                    DataRow.LookupSettingToDisplay = CStr(CType(mccboSetting.SelectedItem, DataRowView)("Caption"))
                                End If

                            End If
                        Else
                            DataRow.Value = Nothing
                            DataRow.LookupSettingToDisplay = Nothing
                        End If

                    End If
                    DataRow.EndEdit()

                Case Else
                    ' Text settings are saved exactly as typed, spaces included; only a required
                    ' setting is checked for blankness.
                    If Not DataRow.CanBeBlank AndAlso FENSALIXBlankLibrary.IsBlankIgnoreSpaces(txtSetting.Text) Then
                        brokenRulesList.Add("Value cannot be blank")
                        Exit Select
                    End If

                    DataRow.Value = txtSetting.Text
                    DataRow.EndEdit()

            End Select

        Catch ex As Exception
            ' The exception message is appended after the colon, so the user sees why the value
            ' was refused.
            brokenRulesList.Add("Value not correct:" & ex.Message)
        End Try

        ' Base validation only runs once every rule from this method has passed.
        If brokenRulesList.IsAllValid Then
            Return MyBase.ValidateForm()
        Else
            Return brokenRulesList
        End If

    End Function

    ''' <summary>
    ''' Writes OriginalSetting into the text box and both combos at once, so whichever one is
    ''' visible shows the default; a missing default sets them to empty. The row itself only changes
    ''' when ValidateForm runs.
    ''' </summary>
    Protected Overridable Sub btnRestoreDefault_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnRestoreDefault.Click

        If cboColourPicker.Visible AndAlso Not DataRow.OriginalSetting Is Nothing Then
            ' The colour picker takes the original setting converted to an integer.
            cboColourPicker.Value = CInt(DataRow.OriginalSetting)
        Else
            cboSetting.SelectedValue = IIf(DataRow.OriginalSetting Is Nothing, "", DataRow.OriginalSetting)
            txtSetting.Text = IIf(DataRow.OriginalSetting Is Nothing, "", DataRow.OriginalSetting).ToString()
            mccboSetting.SelectedValue = IIf(DataRow.OriginalSetting Is Nothing, "", DataRow.OriginalSetting)
        End If

    End Sub

    ''' <summary>
    ''' Each change handler marks the form edited only outside initialisation, so values set by
    ''' InitialiseFormForDataRow do not count as user changes.
    ''' </summary>
    Protected Overridable Sub txtSetting_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtSetting.TextChanged
        HasUserEditedData = Not IsInitialisingFormForDataRow
    End Sub

    ''' <summary>
    ''' Also fires when the restore-default button sets the selection, which then counts as a user
    ''' edit.
    ''' </summary>
    Protected Overridable Sub cboSetting_SelectedValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboSetting.SelectedValueChanged
        HasUserEditedData = Not IsInitialisingFormForDataRow
    End Sub

    ''' <summary>
    ''' Covers both lookup kinds, since both load into this combo.
    ''' </summary>
    Protected Overridable Sub mccboSetting_SelectedValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles mccboSetting.SelectedValueChanged
        HasUserEditedData = Not IsInitialisingFormForDataRow
    End Sub

    ''' <summary>
    ''' Changing only the confirm box also marks the form edited.
    ''' </summary>
    Protected Overridable Sub txtConfirmSetting_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtConfirmSetting.TextChanged
        HasUserEditedData = Not IsInitialisingFormForDataRow
    End Sub

    ''' <summary>
    ''' Handles ValueChanged despite its name and follows the same rule as the other handlers.
    ''' </summary>
    Private Sub cboColourPicker_SelectedColorChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboColourPicker.ValueChanged
        HasUserEditedData = Not IsInitialisingFormForDataRow
    End Sub

    ''' <summary>
    ''' The date field is watched through both its bound-value and text events, so either kind of
    ''' change marks the form edited.
    ''' </summary>
    Protected Overridable Sub fldDateTime_BindableValueChanged(ByVal sender As Object, ByVal e As EventArgs) Handles fldDateTime.BindableValueChanged
        HasUserEditedData = Not IsInitialisingFormForDataRow
    End Sub


    ''' <summary>
    ''' The text event catches typed changes that the bound-value event may not raise.
    ''' </summary>
    Protected Overridable Sub fldDateTime_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles fldDateTime.TextChanged
        HasUserEditedData = Not IsInitialisingFormForDataRow
    End Sub

End Class
