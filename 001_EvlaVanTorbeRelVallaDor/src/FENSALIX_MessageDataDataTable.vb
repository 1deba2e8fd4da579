' Concrete MessageData table. Its public constructor is marked obsolete in favour of
' FENSALIXObjectFactory, and CustomDefaultValues gives each new row a fresh Guid as MessageDataID.
Option Strict On
Option Explicit On

Public Class FENSALIX_MessageDataDataTable
	Inherits baseFENSALIX_MessageDataDataTable

	<Obsolete("Use FENSALIXObjectFactory to create this DataTable")> _
	Public Sub New()
		MyBase.New()
	End Sub

	Protected Sub New(ByVal ThisOverloadIgnoresObsoleteWarning As Boolean)
		MyBase.New()
	End Sub

	Public Overrides Sub JustBuiltSelectCommandText(ByVal CommandText As String)
		MyBase.JustBuiltSelectCommandText(CommandText)
	End Sub

	Public Overrides Sub CustomDefaultValues(ByVal Row As FENSALIX_MessageDataRow)
		Row.MessageDataID = Guid.NewGuid()
	End Sub
End Class
