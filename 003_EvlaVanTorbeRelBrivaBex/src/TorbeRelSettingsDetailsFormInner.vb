' Gives the base details form the system-settings row and dataset types.
Imports EvlaVan.TorbeRel.VallaDor

Public Class TorbeRelSettingsDetailsFormInner
    Inherits CCCbaseDetailsForm(Of FENSALIX_SystemSettingsRow, FENSALIXDataSet)

End Class
