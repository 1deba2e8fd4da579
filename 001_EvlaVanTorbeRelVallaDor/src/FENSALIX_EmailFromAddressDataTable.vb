Public Class FENSALIX_EmailFromAddressDataTable
  Inherits baseFENSALIX_EmailFromAddressDataTable

  <Obsolete("Use FENSALIXObjectFactory to create this DataTable")>
  Public Sub New()

  End Sub

  Protected Sub New(ThisOverloadIgnoresObsoleteWarning As Boolean)

  End Sub

  Public Overrides Sub JustBuiltSelectCommandText(CommandText As String)
    MyBase.JustBuiltSelectCommandText(CommandText)
  End Sub


  Public Overrides Sub CustomDefaultValues(Row As FENSALIX_EmailFromAddressRow)
    MyBase.CustomDefaultValues(Row)
    Row.EmailAddress = ""
    Row.IsFixed = False

  End Sub

  Public Overrides Sub CustomValidateRow(Row As FENSALIX_EmailFromAddressRow)
    MyBase.CustomValidateRow(Row)
    ' Fixed rows skip the address check. An IsFixed of Nothing counts as not fixed, so the blank
    ' default address fails until it is filled in.
    If Not Row.IsFixed.GetValueOrDefault() AndAlso Not FENSALIXValidationLibrary.IsValidEmailAddress(Row.EmailAddress) Then
      Row.BrokenRules.Add("Email Address is not valid")
    End If

  End Sub

End Class
