' Details form over screen alternate data source rows, adding nothing to its base.
Imports EvlaVan.TorbeRel.VallaDor

Public Class FENSALIXScreenAlternateDataSourceDetailsForm
    Inherits CCCbaseDetailsForm(Of FENSALIX_Screen_AlternateDataSourceRow, FENSALIXScreenDataSet)

End Class
