''' <summary>
''' Adds no members of its own. All behaviour comes from FENSALIXDataTableAdapter.
''' </summary>
Public Class FENSALIX_DataSource_UpdatesDataTableAdapter
	Inherits TorbeRel.VallaDor.DataAccess.FENSALIXDataTableAdapter

	Public Sub New()
	End Sub

	'[Insert additional code here, '[Insert Shared Methods Here]' is an XML comment so that you can write code anywhere above, but it will always be placed here. DO NOT ADD LEADING WHITESPACE]
End Class
