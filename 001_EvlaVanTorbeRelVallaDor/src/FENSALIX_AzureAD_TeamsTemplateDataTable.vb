' Concrete TeamsTemplate table over the generated base. It adds no columns or rules, and its two
' constructors and the select-text hook only hand off to the base.
Imports System.Data.SqlClient


Public Class FENSALIX_AzureAD_TeamsTemplateDataTable
	Inherits baseFENSALIX_AzureAD_TeamsTemplateDataTable

#Region "Table creation and initialization"
	<Obsolete("Use FENSALIXObjectFactory to create this DataTable")> Public Sub New()
		MyBase.New()
	End Sub

	Protected Sub New(ByVal ThisOverloadIgnoresObsoleteWarning As Boolean)
		MyBase.New()
	End Sub

	Public Overrides Sub JustBuiltSelectCommandText(ByVal CommandText As System.String)
		MyBase.JustBuiltSelectCommandText(CommandText)
	End Sub

#End Region

End Class
