' Binds the generic details form base to data source rows and their editable data set.
Imports EvlaVan.TorbeRel.VallaDor

Public Class FENSALIXDataSourceManagerDetailsInner
  Inherits CCCbaseDetailsForm(Of FENSALIX_DataSourceRow, FENSALIXDataSourceDataSetEditable)

End Class
