''' <summary>
''' Wraps baseFENSALIX_AzureADTeamsEventDataTable without adding behaviour: both constructors and
''' the JustBuiltSelectCommandText override simply defer to the base class.
''' </summary>
Public Class FENSALIX_AzureADTeamsEventDataTable
	Inherits baseFENSALIX_AzureADTeamsEventDataTable

	<System.Obsolete("Use FENSALIXObjectFactory to create this DataTable")>
	Public Sub New()
		MyBase.New()
	End Sub

	Protected Sub New(ByVal ThisOverloadIgnoresObsoleteWarning As Boolean)
		MyBase.New()
	End Sub

	Public Overrides Sub JustBuiltSelectCommandText(CommandText As String)


		MyBase.JustBuiltSelectCommandText(CommandText)
	End Sub

End Class
