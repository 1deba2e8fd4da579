''' <summary>
''' Concrete sending-status table over its generated base; the obsolete public constructor steers
''' creation to FENSALIXObjectFactory, and the select-text hook only defers to the base.
''' </summary>
Public Class FENSALIX_Envelope_SendingStatusDataTable
   Inherits baseFENSALIX_Envelope_SendingStatusDataTable

   <Obsolete("Use FENSALIXObjectFactory to create this DataTable")>
   Public Sub New()
   End Sub

   Protected Sub New(ByVal ThisOverloadIgnoresObsoleteWarning As Boolean)
   End Sub

   Public Overrides Sub JustBuiltSelectCommandText(ByVal CommandText As String)
      MyBase.JustBuiltSelectCommandText(CommandText)
   End Sub

End Class
