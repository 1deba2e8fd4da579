' Subclass of the upgrade-history base table; both constructors only call the base, and the
' select-text hook passes the command text through unchanged.
Imports EvlaVan.TorbeRel.VallaDor.DataAccess

Public Class FENSALIX_DatabaseUpgrade_HistoryDataTable
	Inherits baseFENSALIX_DatabaseUpgrade_HistoryDataTable

#Region " Constructor "
	<Obsolete("Use FENSALIXObjectFactory to create this DataTable")>
	Public Sub New()
		MyBase.New()
	End Sub

	Protected Sub New(ThisOverloadIgnoresObsoleteWarning As Boolean)
		MyBase.New()
	End Sub
#End Region

#Region " JustBuiltSelectCommandText "
	Public Overrides Sub JustBuiltSelectCommandText(CommandText As String)
		' modify the CommandText to your liking
		MyBase.JustBuiltSelectCommandText(CommandText)
	End Sub
#End Region

End Class
