' Contract for an install control that is set up from an Install, validates itself into a
' broken-rules list and updates from an Install.
Imports EvlaVan.TorbeRel.VallaDor

Public Interface IiwControl

    Sub InitialiseInstallControl(ByVal Install As Install)
    Function ValidateInstallControl() As FENSALIXBrokenRulesList
    Sub UpdateVars(ByVal Install As Install)

End Interface
