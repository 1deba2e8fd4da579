''' <summary>
''' Thin concrete subclasses of the Teams event and attendee table bases. Each has an obsolete
''' public constructor that points callers to FENSALIXObjectFactory, and a protected constructor
''' whose Boolean argument is ignored, so derived code can build the table without the warning. Each
''' overrides JustBuiltSelectCommandText only to forward to the base.
''' </summary>
Public Class FENSALIX_AzureADTeamsEventDataTable
  Inherits baseFENSALIX_AzureADTeamsEventDataTable
  <Obsolete("Use FENSALIXObjectFactory to create this DataTable")>
  Public Sub New()
    MyBase.New()
  End Sub

  Protected Sub New(ThisOverloadIgnoresObsoleteWarning As Boolean)
    MyBase.New()
  End Sub

  Public Overrides Sub JustBuiltSelectCommandText(CommandText As String)
    MyBase.JustBuiltSelectCommandText(CommandText)

  End Sub

End Class

Public Class FENSALIX_AzureADTeamsEventAttendeeDataTable
  Inherits baseFENSALIX_AzureADTeamsEventAttendeeDataTable
  <Obsolete("Use FENSALIXObjectFactory to create this DataTable")>
  Public Sub New()
    MyBase.New()
  End Sub

  Protected Sub New(ThisOverloadIgnoresObsoleteWarning As Boolean)
    MyBase.New()
  End Sub

  Public Overrides Sub JustBuiltSelectCommandText(CommandText As String)
    MyBase.JustBuiltSelectCommandText(CommandText)

  End Sub
End Class
