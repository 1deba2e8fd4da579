' Contract for a control backed by a lookup, exposing lookup, selected value and text, plus
' maintenance through a given form with optional search text and column.
Imports Common = EvlaVan.TorbeRel.VallaDor

Public Interface ICCCLookupControl
    Property Lookup() As Common.FENSALIXLookup
    Property SelectedValue() As Object
    Property Text() As String

    Sub MaintainDataForCombo(ByVal MaintenanceForm As CCCbaseForm, ByVal OptionalTextToFind As String, ByVal OptionalColumnToFindOn As String)
End Interface
