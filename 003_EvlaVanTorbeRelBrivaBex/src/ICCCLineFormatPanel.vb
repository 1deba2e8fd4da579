' Contract for a line-format panel: initialise from a line format row, its import definition and
' an ad hoc flag; validate into broken rules; set required fields for multi-table use from a
' multiline flag.
Imports Common = EvlaVan.TorbeRel.VallaDor

Public Interface ICCCLineFormatPanel
    Sub Initialise(ByVal LineFormat As Common.CCC_FileImportDefinition_LineFormatRow, ByVal ImportDefinition As Common.FENSALIXFileImportDefinitionDataSet, ByVal blnIsAdHocImport As Boolean)
    Function ValidateFields() As Common.FENSALIXBrokenRulesList
    Sub InitialiseRequiredFieldsForMultiTable(ByVal IsMultline As Boolean)
End Interface
