' Contract for bindable controls: report the bound column name, and initialise from the column, a
' read-only flag and the row.
Imports Common = EvlaVan.TorbeRel.VallaDor

Public Interface ICCCBindableControl
    Function GetBoundColumnName() As String
    Sub InitialiseControl(ByVal dataColumn As VallaDor.CCCDataColumn, ByVal MakeFieldReadOnly As Boolean, ByVal Row As Common.FENSALIXDataRow)
End Interface
