' After base initialisation, the IsFixed field is locked outside development, and the Word field
' is locked only for fixed rows outside development; a null IsFixed counts as not fixed.
Imports EvlaVan.TorbeRel.VallaDor
Public Class FENSALIXDictionaryDetailsForm

    Public Overrides Sub InitialiseFormForDataRow(ByVal Row As FENSALIX_DictionaryRow, ByVal MakeFieldsReadOnly As Boolean)
        MyBase.InitialiseFormForDataRow(Row, MakeFieldsReadOnly)
        IsFixedFENSALIXField.IsReadOnlyOverride = Not FENSALIXEnvironmentLibrary.IsDevelopmentEnvironment
        WordFENSALIXField.IsReadOnlyOverride = Row.IsFixed.GetValueOrDefault AndAlso Not FENSALIXEnvironmentLibrary.IsDevelopmentEnvironment
    End Sub

End Class
