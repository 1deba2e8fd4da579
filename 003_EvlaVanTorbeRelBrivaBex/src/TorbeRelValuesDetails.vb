Public Class TorbeRelValuesDetails

    Private m_intOldValueFieldHeight As Int32

    Public Sub New()
        InitializeComponent()
        ' Captured before any resize, so the designer height can be restored when a later row
        ' shows the flag again.
        m_intOldValueFieldHeight = fldSystemValue.Height
    End Sub

    Public Overrides Sub InitialiseFormForDataRowCore(ByVal Row As Object, ByVal MakeFieldsReadOnly As Boolean)
        Dim regRow As VallaDor.CCC_Reference_SystemValueRow = Row
        ' CAF rows are treated as outside development even when running in development.
        Dim blnIsDevelopmentEnvironment As Boolean = VallaDor.FENSALIXEnvironmentLibrary.IsDevelopmentEnvironment() AndAlso Not regRow.IsCAF.Value
        Dim blnAllowEditSpecificSystemValueFields As Boolean = blnIsDevelopmentEnvironment AndAlso regRow.IsFixed.Value

        fldIsEditable.Visible = blnAllowEditSpecificSystemValueFields
        fldIsEditable.Enabled = blnAllowEditSpecificSystemValueFields

        'Keep the original System Value field height while the Is Editable field is shown,
        'otherwise stretch the System Value field down to the bottom of the Is Editable field.
        If blnAllowEditSpecificSystemValueFields Then
            fldSystemValue.Size = New Size(fldSystemValue.Width, m_intOldValueFieldHeight)
        Else
            ' With the designer layout this gives 241 + 21 - 121 = 141 pixels instead of 114, so
            ' the value field fills the space left by the hidden flag.
            fldSystemValue.Size = New Size(fldSystemValue.Width, fldIsEditable.Bottom - fldSystemValue.Top)
        End If

        ' The value field is locked only for fixed rows that are not editable, outside
        ' development.
        Dim blnSystemValueFieldReadOnly As Boolean = regRow.IsFixed.Value AndAlso Not regRow.IsEditable.Value AndAlso Not blnIsDevelopmentEnvironment

        ' The caller's read-only request still applies on top of the row rules.
        MyBase.InitialiseFormForDataRowCore(Row, blnSystemValueFieldReadOnly OrElse MakeFieldsReadOnly)

        'Have to reset System Value ID and System Value Fields if Is Fixed but also is editable
        'in Development
        Dim blnAllowEdit As Boolean = If(Not regRow.IsFixed.Value, True, blnIsDevelopmentEnvironment)
        fldSystemValueID.IsReadOnlyOverride = Not blnAllowEdit
        fldSystemValueName.IsReadOnlyOverride = Not blnAllowEdit
        cboCodeDataType.ReadOnly = Not blnAllowEdit

        If blnAllowEdit Then
            CodeDataTypeLabel.Font = New Font(BrivaBexStandardAppearanceLibrary.GetScaledDefaultFont, FontStyle.Bold)
            CodeDataTypeLabel.ForeColor = BrivaBexStandardAppearanceLibrary.EditableColourFieldText
        Else
            CodeDataTypeLabel.Font = BrivaBexStandardAppearanceLibrary.GetScaledDefaultFont
            CodeDataTypeLabel.ForeColor = BrivaBexStandardAppearanceLibrary.ReadOnlyColourFieldText
        End If
        CodeDataTypeLabel.SetHasControlFontBeenScaled(True)

        'The System Value field's read-only state is set explicitly here, after the base class has set up the fields.
        fldSystemValue.IsReadOnlyOverride = blnSystemValueFieldReadOnly

        BrivaBexStandardAppearanceLibrary.SetStandardFormAppearance(cboCodeDataType)
        BrivaBexStandardAppearanceLibrary.SetStandardFormAppearance(CodeDataTypeLabel)
    End Sub
End Class
