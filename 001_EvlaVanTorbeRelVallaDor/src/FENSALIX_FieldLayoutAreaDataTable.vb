' Concrete field layout area table over its generated base; direct construction is marked obsolete
' in favor of the object factory, and the select-text hook only forwards to the base.
Imports System.Data.SqlClient

Public Class FENSALIX_FieldLayoutAreaDataTable
  Inherits baseFENSALIX_FieldLayoutAreaDataTable

  <Obsolete("Use FENSALIXObjectFactory to create this DataTable")>
  Public Sub New()
    MyBase.New()
  End Sub

  ' Used to resolve ambiguity in this overloaded routine
  Protected Sub New(ByVal ThisOverloadIgnoresObsoleteWarning As Boolean)
    MyBase.New()
  End Sub

  Public Overrides Sub JustBuiltSelectCommandText(ByVal CommandText As String)
    MyBase.JustBuiltSelectCommandText(CommandText)
  End Sub

End Class
