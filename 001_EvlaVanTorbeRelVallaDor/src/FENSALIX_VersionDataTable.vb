''' <summary>
''' Only defers to its base table; the public constructor is marked obsolete in favour of a factory,
''' and a protected Boolean overload avoids that warning.
''' </summary>
Public Class FENSALIX_VersionDataTable
  Inherits baseFENSALIX_VersionDataTable

  <Obsolete("Use FENSALIXObjectFactory to create this DataTable")>
  Public Sub New()
  End Sub

  Protected Sub New(ByVal ThisOverloadIgnoresObsoleteWarning As Boolean)
  End Sub

  Public Overrides Sub JustBuiltSelectCommandText(CommandText As String)
    MyBase.JustBuiltSelectCommandText(CommandText)
  End Sub

End Class
