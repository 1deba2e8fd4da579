''' <summary>
''' Adapter for FENSALIX_ActionDataUpdate; all delete and save behaviour comes from
''' FENSALIXDataTableAdapter.
''' </summary>
Public Class FENSALIX_ActionDataUpdateDataTableAdapter
	Inherits EvlaVan.TorbeRel.VallaDor.DataAccess.FENSALIXDataTableAdapter

End Class  ' FENSALIX_ActionDataUpdate
