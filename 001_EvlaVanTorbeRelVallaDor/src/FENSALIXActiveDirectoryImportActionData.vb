''' <summary>
''' Holds the settings for an Active Directory import step: whether to import groups and users, the
''' domain, optional group and user filter lists, disabled-user and overwrite choices, editable
''' PowerShell LDAP filter strings, and how passwords are set for newly created accounts.
''' </summary>
Public Class FENSALIXActiveDirectoryImportActionData
  Inherits CCCbaseActionData


  Public Property GroupFilter As New List(Of FENSALIXFilterValue)
  Public Property UserFilter As New List(Of FENSALIXFilterValue)

  Public Property DomainName As String

  ''' <summary>
  ''' Both import flags default to True, so a new instance imports groups and users unless one is
  ''' cleared.
  ''' </summary>
  Public Property ImportGroup As Boolean = True
  Public Property ImportUser As Boolean = True

  Public Property IsFilterUsed As Boolean

  Public Property IncludeDisabledUsers As Boolean

  Public Property OverwriteExisting As Boolean

  Public Enum AccountPasswordOption
    LeavePasswordBlank = 0
    UseUsername = 1
    UseCustomPassword = 2
  End Enum

  ''' <summary>
  ''' These start from the library's default filter strings, so an unedited instance uses the
  ''' library filters.
  ''' </summary>
  Public Property Powershell_LDAP_Filter_Groups As String = FENSALIXActiveDirectoryLibrary.ADGroupFilter
  Public Property Powershell_LDAP_Filter_Users As String = FENSALIXActiveDirectoryLibrary.ADUserFilter_ExcludeDisabledUsers
  <FENSALIXSpellCheckerIgnore()> Public Property IsAdvancedPowershellSciptsUsed As Boolean

  Public Property NewAccountPasswordOption As AccountPasswordOption = AccountPasswordOption.LeavePasswordBlank
  Public Property NewAccountCustomPassword As String = Nothing
  Public Property NewAccountForceChangePassword As Boolean = True


End Class
