''' <summary>
''' For connecting to SQL Server databases
''' </summary>
''' <remarks></remarks>
Public Class CCCOLEDBSQLServerConnectionType
  Inherits CCCOLEDBBaseConnectionType

  ''' <summary>
  ''' The SQL Server provider name to use when connecting to a database
  ''' </summary>
  Public Shared Property SQlServerProviderName As String = "MSOLEDBSQL"

  Protected Overrides ReadOnly Property ConnectionTypeName() As String
    Get
      Return "SQL Server"
    End Get
  End Property

  Public Overrides ReadOnly Property ConnectionTypeKey As String
    Get
      ' The key is the enum member's name as text, so renaming that member changes the key this
      ' connection type reports.
      Return ImportSourceType.SQLServer.ToString()
    End Get
  End Property

  Public Overrides Function GetSourceDescription(ByVal ImportLineFormats As FENSALIX_FileImportDefinition_LineFormatDataTable) As String
    ' With DataSource "SRV1" and DatabaseName "Stock", the result is the base description followed
    ' by " [SRV1.Stock]".
    Return String.Format("{0} [{1}.{2}]", MyBase.GetSourceDescription(ImportLineFormats), DataSource, DatabaseName)
  End Function

  Public Overrides ReadOnly Property ConnectionStringDatabaseNameParameterIsApplicable As Boolean
    Get
      Return True
    End Get
  End Property

  Public Overrides ReadOnly Property ConnectionStringDataSourceParameterIsApplicable As Boolean
    Get
      Return True
    End Get
  End Property

  Public Overrides ReadOnly Property ConnectionStringPasswordParameterIsApplicable As Boolean
    Get
      Return True
    End Get
  End Property

  Public Overrides ReadOnly Property ConnectionStringUsernameParameterIsApplicable As Boolean
    Get
      Return True
    End Get
  End Property

  Public Overrides ReadOnly Property ConnectionStringUseTrustedConnectionParameterIsApplicable As Boolean
    Get
      Return True
    End Get
  End Property

  Public Overrides ReadOnly Property IsConnectionStringManuallyEditable As Boolean
    Get
      ' The connection string is always built from the separate fields by
      ' GenerateConnectionString, never typed in by hand.
      Return False
    End Get
  End Property

  Public Overrides ReadOnly Property IsDataSourceAFile As Boolean
    Get
      Return False
    End Get
  End Property

  Public Overrides ReadOnly Property IsFileContainsRowHeaderApplicable As Boolean
    Get
      Return False
    End Get
  End Property

  Public Overrides ReadOnly Property IsDatabaseNameRequired As Boolean
    Get
      ' Both required flags mirror their applicability flags, so changing an applicability
      ' override here also changes whether the value is required.
      Return ConnectionStringDatabaseNameParameterIsApplicable
    End Get
  End Property

  Public Overrides ReadOnly Property IsDataSourceRequired As Boolean
    Get
      Return ConnectionStringDataSourceParameterIsApplicable
    End Get
  End Property

  ''' <summary>
  ''' A fixed run of stars replaces the real password in the display string, so its length does not
  ''' show the password's length.
  ''' </summary>
  Protected m_starsinastring As String = "********" ' default to 8 stars

  ' Wraps a connection string value in double quotes when it holds characters that would
  ' otherwise end or alter the value; embedded double quotes are doubled.
  Private Shared Function QuoteConnectionStringValue(ByVal value As String) As String
    ' Null or empty values come back unchanged, so the key is written with an empty value.
    If String.IsNullOrEmpty(value) Then Return value
    ' A value with no semicolon, apostrophe or double quote and no leading or trailing spaces is
    ' used as it stands; "p;w" or " pw" gets quoted.
    If value.IndexOfAny(New Char() {";"c, "'"c, """"c}) < 0 AndAlso value.Trim() = value Then Return value
    ' Embedded quotes are doubled inside the wrapping quotes, so ab"c becomes "ab""c".
    Return """" & value.Replace("""", """""") & """"
  End Function

  Protected Overrides Function GenerateConnectionString() As String
    Dim strConnection As String
    'Using trusted connection...
    If UseTrustedConnection = True Then
      ' The shared provider name is read on every call, so setting it affects every later string
      ' from any instance; Username and Password are left out when trusted security is on.
      strConnection = String.Format("Provider=" & SQlServerProviderName & ";Data Source={0};Initial Catalog={1};Integrated Security=SSPI", _
                                    DataSource, DatabaseName)
    Else
      'Using user id and passsword
      strConnection = String.Format("Provider=" & SQlServerProviderName & ";Data Source={0};Initial Catalog={1};User Id={2};Password={3}", _
                                    DataSource, DatabaseName, QuoteConnectionStringValue(Username), QuoteConnectionStringValue(Password))
    End If
    Return strConnection
  End Function

  ''' <summary>
  ''' This builds the same string as GenerateConnectionString except that the password is masked, so
  ''' a change to one format must be made in both.
  ''' </summary>
  Protected Overrides Function GenerateDisplayConnectionString() As String
    Dim strConnection As String
    'Using trusted connection...
    If UseTrustedConnection = True Then
      strConnection = String.Format("Provider=" & SQlServerProviderName & ";Data Source={0};Initial Catalog={1};Integrated Security=SSPI", _
                                    DataSource, DatabaseName)
    Else
      'Using user id and passsword
      strConnection = String.Format("Provider=" & SQlServerProviderName & ";Data Source={0};Initial Catalog={1};User Id={2};Password={3}", _
                                    DataSource, DatabaseName, QuoteConnectionStringValue(Username), m_starsinastring)
    End If
    Return strConnection
  End Function

  Public Overrides ReadOnly Property DataSourceCaption As String
    Get
      Return "Server Name"
    End Get
  End Property

  'Retrieves only the TABLE and VIEW table types rather than the entire result set
  Protected Overrides ReadOnly Property TableTypesToReturn As String()
    Get
      Return New String() {"TABLE", "VIEW"}
    End Get
  End Property

End Class
