' Binds the base details form to list rows and list data sets.
Imports EvlaVan.TorbeRel.VallaDor

Public Class FENSALIXListDetailsInner

    Inherits CCCbaseDetailsForm(Of FENSALIX_ListRow, FENSALIXListDataSet)
End Class
