''' <summary>
''' Carries the parameters of an Active Directory user-account step: the target user, given by
''' username, LDAP path or a filtered data source, the action option to apply, a recipient address,
''' and Exchange mailbox details.
''' </summary>
Public Class FENSALIXActiveDirectoryUserAccountActionData
  Inherits CCCbaseActionData

  Public Property DatasourceFilter As New List(Of FENSALIXFilterValue)
  Public Property DatasourceID As Guid
  Public Property Username As String
  Public Property LDAPPath As String
  Public Property ActionOption As FENSALIXActiveDirectoryLibrary.ADUserAccountActionOptions
  Public Property ToAddress As String

  Public Property ExchangeServerVersion As FENSALIXActiveDirectoryLibrary.ExchangeServerVersion
  Public Property Mailbox_alias As String
  Public Property Mailbox_password As String
  Public Property Mailbox_database As String
  Public Property Mailbox_firstnames As String
  Public Property Mailbox_surname As String
  Public Property Mailbox_domain As String
  Public Property Mailbox_OU As String

End Class
