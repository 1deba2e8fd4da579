Public Class FENSALIX_Permission_ObjectDataTable
	Inherits baseFENSALIX_Permission_ObjectDataTable

	''' <summary>
	''' Marked obsolete to steer callers to FENSALIXObjectFactory. The protected overload lets
	''' derived code construct without the warning.
	''' </summary>
	<System.Obsolete("Use FENSALIXObjectFactory to create this DataTable")>
	Public Sub New()
		MyBase.New()
	End Sub

	Protected Sub New(ByVal ThisOverloadIgnoresObsoleteWarning As Boolean)
		MyBase.New()
	End Sub

     Public Overrides Sub JustBuiltSelectCommandText(ByVal CommandText As String)
        MyBase.JustBuiltSelectCommandText(CommandText)

     End Sub

  End Class
