' Edits one field layout row as either a data-source field or a spacer, keeping the option
' buttons, the column combo and the row's columns in step. InitialiseFormForDataRow builds the
' tab-name lookup, sets the type and width options from the row, and loads the column combo when a
' data source is already set. Type changes go through SetupTabControl to enable or disable the
' data-source controls. Width and column changes write straight back to the row, but not while the
' row is being loaded. ValidateForm copies the width choice, requires a column for fields, and
' stores the combo caption only when all rules pass.
Imports EvlaVan.TorbeRel.VallaDor

Public Class CCCFieldLayoutFieldDetails
    Inherits CCCbaseDetailsForm(Of CCC_FieldLayoutFieldRow, CCCFieldLayoutDataSet)

    Public Overrides Sub InitialiseFormForDataRow(Row As CCC_FieldLayoutFieldRow, MakeFieldsReadOnly As Boolean)
        MyBase.InitialiseFormForDataRow(Row, MakeFieldsReadOnly)

        Dim TabNameList As New List(Of String)

        ' Tab names come from the dataset returned by GetMostOriginalDataSet, not from this form's
        ' DataSet directly.
        Dim fieldRows = CType(Me.DataSet.GetMostOriginalDataSet, CCCFieldLayoutDataSet).FieldLayoutField.Select()
        For Each fieldRow In fieldRows
            Dim TabName As String = fieldRow.TabName
            ' Blank or whitespace-only names become one empty entry, and duplicates are skipped.
            ' For example, "Main", " ", "Main" and "" give the list "Main" and "".
            If CCCBlankLibrary.IsBlankIgnoreSpaces(TabName) Then
                TabName = ""
            End If

            If TabNameList.Contains(TabName) = False Then
                TabNameList.Add(TabName)
            End If
        Next

        Dim TabNameLookup = CCCLookupFactory.GetSimpleLookup("TabName", TabNameList.ToArray)
        Me.TabNameCccField.Lookup = TabNameLookup

        'If are creating a new row then default to a field, 
        'else base it on if the Datasource column is blank or not
        If Row.RowState = DataRowState.Added Then
            Me.optTypeIsField.Checked = True
            Me.optTypeIsSpace.Checked = False
        Else
            ' An existing row is a field exactly when DataSourceID has a value; otherwise it is a
            ' space.
            Me.optTypeIsField.Checked = Row.DataSourceID.HasValue
            Me.optTypeIsSpace.Checked = Row.DataSourceID.HasValue = False
        End If

        ' A null OverrideAutoWidth counts as False, so the 100% option is selected.
        Me.optWidth100.Checked = Row.OverrideAutoWidth.GetValueOrDefault = False
        Me.optWidthAuto.Checked = Row.OverrideAutoWidth.GetValueOrDefault

        Me.optTypeIsField.Enabled = Not MakeFieldsReadOnly
        Me.optTypeIsSpace.Enabled = Not MakeFieldsReadOnly
        Me.optWidth100.Enabled = Not MakeFieldsReadOnly
        Me.optWidthAuto.Enabled = Not MakeFieldsReadOnly

        ' The combo is filled with the source's columns before SelectedValue is set, so the stored
        ' column name can be matched.
        If Me.DataRow.DataSourceID.HasValue Then
            'Set the DataSourceColumnName list up
            Dim DS As CCCDataSourceDataSet = CCCMetaData.FindDataSource(Me.DataRow.DataSourceID.ToString)
            Me.cboDataSourceColumnName.Initialise(DS, Nothing, AvailableColumnPermissionMode.MustExistInSSRSAndCommon, True)
            Me.cboDataSourceColumnName.SelectedValue = Me.DataRow.DataSourceColumnName
        End If

        ' This runs last so that control enablement follows the type options set above.
        Me.SetupTabControl()
    End Sub

    Private Sub DataSourceIDCccField_ValueChanged(sender As Object, e As EventArgs) Handles DataSourceIDCccField.ValueChanged
        If Me.DataRow.DataSourceID.HasValue Then
            Dim DS As CCCDataSourceDataSet = CCCMetaData.FindDataSource(Me.DataRow.DataSourceID.ToString)
            'If the combo hasn't been setup before, setup it up
            If Me.cboDataSourceColumnName.GetMainDataSource Is Nothing Then
                Me.cboDataSourceColumnName.Initialise(DS, Nothing, AvailableColumnPermissionMode.MustExistInSSRSAndCommon, True)
            Else
                Me.cboDataSourceColumnName.LoadColumnsForDataSource(DS)
            End If
        End If
    End Sub

    Private Sub grpType_BindableValueChanged(sender As Object, e As EventArgs) Handles grpType.BindableValueChanged
        ' Choosing a space clears both data-source columns and the combo selection, so a space row
        ' keeps no stale column.
        If Me.optTypeIsField.Checked = False Then
            Me.DataRow.DataSourceID = Nothing
            Me.DataRow.DataSourceColumnName = Nothing
            Me.cboDataSourceColumnName.SelectedValue = Nothing
        End If

        Me.SetupTabControl()
    End Sub

    Protected Overridable Sub SetupTabControl()
        Dim IsField As Boolean = Me.optTypeIsField.Checked

        Me.DataSourceIDCccField.Enabled = IsField
        Me.DataSourceIDCccField.SetupControls_Caption()

        Me.cboDataSourceColumnName.Enabled = IsField
        Me.grpDataSourceColumnOverride.Enabled = IsField

        ' Fields get a bold label in the editable colour; spaces get a regular label in the
        ' read-only colour.
        If Me.optTypeIsField.Checked = False Then
            Me.lblDataSourceColumnName.Font = New Drawing.Font(BrivaBexStandardAppearanceLibrary.GetScaledDefaultFont(), FontStyle.Regular)
            Me.lblDataSourceColumnName.ForeColor = BrivaBexStandardAppearanceLibrary.ReadOnlyColourFieldText
        Else
            Me.lblDataSourceColumnName.Font = New Drawing.Font(BrivaBexStandardAppearanceLibrary.GetScaledDefaultFont(), FontStyle.Bold)
            Me.lblDataSourceColumnName.ForeColor = BrivaBexStandardAppearanceLibrary.EditableColourFieldText
        End If
    End Sub

    Protected Friend Overrides Function ValidateForm() As CCCBrokenRulesList
        ' The width is copied before base validation, so the row matches the option even if
        ' CheckedChanged was skipped during loading.
        Me.DataRow.OverrideAutoWidth = Me.optWidthAuto.Checked
        Dim brokenRules = MyBase.ValidateForm()

        ' A field with no column selected adds a strict broken rule.
        If Me.optTypeIsSpace.Checked = False AndAlso Me.cboDataSourceColumnName.SelectedValue Is Nothing Then
            brokenRules.Add("DataSourceColumnName can not be blank.", EnforcementLevel.StrictEnforcement)
        End If

        ' The caption takes the combo's display text only when every rule passes.
        If CCCBrokenRulesList.GetRulesAreAllValid(brokenRules) Then
            Me.DataRow.DataSourceColumnCaption = Me.cboDataSourceColumnName.Text
        End If

        Return brokenRules
    End Function

    Private Sub optWidth_CheckedChanged(sender As Object, e As EventArgs) Handles optWidthAuto.CheckedChanged, optWidth100.CheckedChanged
        ' Changes are ignored before a table is bound and while InitialiseFormForDataRow is
        ' setting the options.
        If Me.DataTable IsNot Nothing AndAlso Me.IsInitialisingFormForDataRow = False Then
            Me.DataRow.OverrideAutoWidth = Me.optWidthAuto.Checked
        End If
    End Sub

#Region " cboDataSourceColumnName "

    Private Sub cboDataSourceColumnName_SelectedValueChanged(ByVal sender As Object, ByVal e As EventArgs) Handles cboDataSourceColumnName.SelectedValueChanged
        ' The selected value is converted to a string before it is stored in the row.
        If Me.IsInitialisingFormForDataRow = False Then
            'Whenever this changes update the DataRow
            Me.DataRow.DataSourceColumnName = CCCDataTypeConverter.Convert(Of String)(Me.cboDataSourceColumnName.SelectedValue)
        End If
    End Sub

#End Region

End Class
