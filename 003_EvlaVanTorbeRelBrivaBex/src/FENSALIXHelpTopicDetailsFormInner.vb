' Details form for FENSALIX_HelpTopicRow records; all behaviour comes from CCCbaseDetailsForm.
Imports EvlaVan.TorbeRel.VallaDor

Public Class FENSALIXHelpTopicDetailsFormInner
  Inherits CCCbaseDetailsForm(Of FENSALIX_HelpTopicRow, FENSALIXDataSet)

End Class
