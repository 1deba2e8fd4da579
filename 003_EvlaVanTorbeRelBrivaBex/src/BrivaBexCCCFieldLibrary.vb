' Provides shared helpers that act on the FENSALIXField controls found under a parent control, or
' on a single field. The two validation functions each build a fresh FENSALIXBrokenRulesList and
' skip fields that are read-only, hidden or unavailable to the user. They let
' FENSALIXValidationLibrary add any broken rules to that list. Other helpers reset fields, re-read
' a bound value, format a number of seconds as a readable duration, and fetch a column from the
' row selected in a multi-column combo.
Imports EvlaVan.TorbeRel.VallaDor

Public Class BrivaBexCCCFieldLibrary
    ''' <summary>
    ''' Calls ResetControl on each FENSALIXField that GetAllChildControls returns for the parent,
    ''' passing False where the two validators pass True.
    ''' </summary>
    Public Shared Sub ResetFENSALIXFields(ByVal ParentControl As Control)

        For Each NextField As FENSALIXField In FENSALIXFormLibrary.GetAllChildControls(Of FENSALIXField)(ParentControl, False)
            NextField.ResetControl()
        Next

    End Sub
    ''' <summary>
    ''' A field counts as required when IsRequiredFieldOverride is set, or when IsRequired is set
    ''' and IncludeDBRequiredFields is True. Each such field that is editable, visible and available
    ''' to the user and whose value is blank adds a broken rule under its caption, so an empty list
    ''' means every checked field passed.
    ''' </summary>
    Public Shared Function ValidateRequiredFENSALIXFields(ByVal ParentControl As Control, ByVal IncludeDBRequiredFields As Boolean) As FENSALIXBrokenRulesList

        Dim NewBrokenRulesList As New FENSALIXBrokenRulesList
        Dim IsMultiplePKAndCurrentColumnIsPartOfIt As Boolean

        For Each NextField As FENSALIXField In FENSALIXFormLibrary.GetAllChildControls(Of FENSALIXField)(ParentControl, True)
            If NextField.IsRequiredFieldOverride OrElse (NextField.IsRequired AndAlso IncludeDBRequiredFields) Then
                ' Fields that this helper flags as part of a multi-column primary key with an
                ' empty-string value are left out of the blank check.
                IsMultiplePKAndCurrentColumnIsPartOfIt = FENSALIXDataTableValidation.GetIsColumnPartOfMultiplePKAndValueIsEmptyString(NextField.DataRow, NextField.BoundColumn)
                If Not NextField.IsReadOnly AndAlso Not NextField.IsHiddenField _
                 AndAlso FENSALIXFormLibrary.IsControlAvailableToUser(NextField) AndAlso Not IsMultiplePKAndCurrentColumnIsPartOfIt Then
                    FENSALIXValidationLibrary.ValidateNotBlank(NextField.Value, NextField.GetCaption, EnforcementLevel.StrictEnforcement, NewBrokenRulesList, False)
                End If
            End If
        Next

        ValidateRequiredFENSALIXFields = NewBrokenRulesList

    End Function
    Public Shared Function ValidateDecimalFENSALIXFieldRangeMinMax(ByVal ParentControl As Control) As FENSALIXBrokenRulesList

        Dim NewBrokenRulesList As New FENSALIXBrokenRulesList
        Dim FENSALIXField As FENSALIXField
        Dim FENSALIXNumericEditBox As FENSALIXNumericEditBox
        Dim ValueAsDecimal As System.Nullable(Of Decimal)

        For Each FENSALIXField In FENSALIXFormLibrary.GetAllChildControls(Of FENSALIXField)(ParentControl, True)

            ' Only fields whose data control is or inherits FENSALIXNumericEditBox are checked,
            ' against that box's MinValue and MaxValue.
            If Not FENSALIXField.DataControl Is Nothing AndAlso FENSALIXTypeLibrary.IsSameOrInheritedFrom(FENSALIXField.DataControl.GetType, GetType(FENSALIXNumericEditBox)) _
                AndAlso Not FENSALIXField.IsReadOnly AndAlso Not FENSALIXField.IsHiddenField AndAlso FENSALIXFormLibrary.IsControlAvailableToUser(FENSALIXField) Then
                ' Cleared for each field so that a failed conversion checks Nothing rather than
                ' the previous field's value.
                ValueAsDecimal = Nothing
                ' A value that cannot convert to Decimal is swallowed here, and the range check
                ' then receives Nothing.
                Try
                    ValueAsDecimal = FENSALIXDataTypeConverter.Convert(Of System.Nullable(Of Decimal))(FENSALIXField.Value)
                Catch ex As Exception
                End Try
                FENSALIXNumericEditBox = FENSALIXField.DataControl
                FENSALIXValidationLibrary.ValidateDecimalWithinRange(FENSALIXNumericEditBox.MinValue, FENSALIXNumericEditBox.MaxValue, ValueAsDecimal, FENSALIXField.GetCaption, EnforcementLevel.StrictEnforcement, NewBrokenRulesList)
            End If
        Next

        ValidateDecimalFENSALIXFieldRangeMinMax = NewBrokenRulesList

    End Function
    ''' <summary>
    ''' For example, IsRequiredField False with HideFieldIfNotRequired True makes the field not
    ''' required, read-only and hidden. IsRequiredField True makes it required, editable and visible
    ''' whatever the hide flag says. The field is then reinitialised against DataRow only when it
    ''' has a bound column.
    ''' </summary>
    Public Shared Sub ResetFENSALIXField(ByVal IsRequiredField As Boolean, ByVal HideFieldIfNotRequired As Boolean, ByVal DataRow As FENSALIXDataRow, ByVal Field As FENSALIXField)

        Dim FieldHidden As Boolean

        Field.IsRequiredFieldOverride = IsRequiredField
        Field.IsReadOnlyOverride = Not IsRequiredField

        FieldHidden = HideFieldIfNotRequired AndAlso Not IsRequiredField
        Field.Visible = Not FieldHidden

        If Not Field.BoundColumn Is Nothing Then
            Field.InitialiseControl(Field.BoundColumn, False, DataRow)
        End If

    End Sub
    Public Shared Function FieldFormatTimeDuration(ByVal ValueToFormat As Decimal) As String

        Try
            If ValueToFormat > 3600 Then
                ' Hours and leftover minutes are truncated, so 3725 gives "1 hr(s) 2
                ' min(s)". Exactly 3600 is not above the threshold and gives "60 min(s)".
                FieldFormatTimeDuration = Convert.ToInt32(Math.Truncate(ValueToFormat / 3600)) & " hr(s) " & ((Convert.ToInt32(ValueToFormat) Mod 3600) \ 60) & " min(s)"
            ElseIf ValueToFormat > 60 Then
                ' Values above 60 and up to 3600 become whole minutes with the remainder dropped,
                ' so 125 gives "2 min(s)".
                FieldFormatTimeDuration = Convert.ToInt32(Math.Truncate(ValueToFormat / 60)) & " min(s)"
            Else
                ' Convert.ToInt32 rounds here rather than truncating, so 45.6 gives "46 sec(s)";
                ' zero and negative values also land in this branch.
                FieldFormatTimeDuration = Convert.ToInt32(ValueToFormat) & " sec(s)"
            End If
        Catch ex As Exception
            ' Reached when a value lies outside the Int32 range, so an overlarge duration shows as
            ' an empty string.
            FieldFormatTimeDuration = ""
        End Try

    End Function
    ''' <summary>
    ''' Only the first binding is read, and only when the field has a bound column; ReadValue copies
    ''' the data source's current value back into the control.
    ''' </summary>
    Public Shared Sub ReadFENSALIXFieldValueFromBindingSource(ByVal FieldToReadValue As FENSALIXField)

        If Not FieldToReadValue.BoundColumn Is Nothing _
            AndAlso Not FieldToReadValue.DataBindings Is Nothing AndAlso FieldToReadValue.DataBindings.Count > 0 Then
            Dim Binding As System.Windows.Forms.Binding
            Binding = FieldToReadValue.DataBindings(0)
            If Not Binding Is Nothing Then
                Binding.ReadValue()
            End If
        End If

    End Sub
    ''' <summary>
    ''' The type tests are exact matches, so a class derived from either combo falls through and
    ''' returns Nothing. For the plain combo a blank column value also gives Nothing, whereas the
    ''' searchable combo returns the column value as it is.
    ''' </summary>
    Public Shared Function GetValueFromLookup(ByVal Field As FENSALIXField, ByVal LookupColumnName As String) As Object

        Dim SelectedRowView As System.Data.DataRowView
        Dim ColumnValue As Object
        Dim returnValue As Object = Nothing

        If Field.DataControl.GetType Is GetType(FENSALIXMultiColumnCombo) Then
            SelectedRowView = CType(CType(Field.DataControl, FENSALIXMultiColumnCombo).SelectedItem, DataRowView)
            If Not SelectedRowView Is Nothing Then
                ColumnValue = SelectedRowView.Item(LookupColumnName)
                If Not FENSALIXBlankLibrary.IsBlank(ColumnValue) Then
                    Return ColumnValue
                End If
            End If
        ElseIf Field.DataControl.GetType Is GetType(FENSALIXMultiColumnComboSearchable) Then
            Dim SelectedRow As FENSALIXDataRow = (TryCast(Field.DataControl, FENSALIXMultiColumnComboSearchable)).GetSelectedRow()
            If SelectedRow IsNot Nothing Then
                returnValue = SelectedRow.Item(LookupColumnName)
            End If
            Return returnValue
        End If
        Return returnValue
    End Function
    ''' <summary>
    ''' Works like the plain-combo branch of the overload above, returning Nothing when no row is
    ''' selected or the column value is blank.
    ''' </summary>
    Public Shared Function GetValueFromLookup(ByVal Combo As FENSALIXMultiColumnCombo, ByVal LookupColumnName As String) As Object

        Dim ColumnValue As Object

        GetValueFromLookup = Nothing

        Dim SelectedRowView As DataRowView = CType(Combo.SelectedItem, DataRowView)
        If Not SelectedRowView Is Nothing Then
            ColumnValue = SelectedRowView.Item(LookupColumnName)
            If Not FENSALIXBlankLibrary.IsBlank(ColumnValue) Then
                GetValueFromLookup = ColumnValue
            Else
                GetValueFromLookup = Nothing
            End If
        End If

    End Function
End Class
