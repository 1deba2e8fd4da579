''' <summary>
''' Configures an OLE DB connection to a Microsoft Access database file: which connection-string
''' parameters apply, what is required, the file mask and caption for picking the file, and the
''' table types to list. The two overridden generators both route through the password overload, one
''' passing the real Password and the other a masked one. Both build an ACE provider string from the
''' shared version number and the inherited DataSource.
''' </summary>
Public Class CCCOLEDBAccessConnectionType
    Inherits CCCOLEDBBaseConnectionType
    ''' <summary>
    ''' Shared by every instance, so changing it alters the provider of all Access connections; 12
    ''' yields "Microsoft.ACE.OLEDB.12.0".
    ''' </summary>
    Public Shared Property OLEDBVersionNumber As Integer = 12
    Public Sub New()
        MyBase.New()

    End Sub
    Protected Overrides ReadOnly Property ConnectionTypeName As String
        Get
            Return ImportSourceType.Access.ToString
        End Get
    End Property
    'This value is stored in the database to identify what type of connections the connection details are associated with.
    Public Overrides ReadOnly Property ConnectionTypeKey() As String
        Get
            ' Gives "Access", which GetImportSourceType maps back to ImportSourceType.Access.
            Return ImportSourceType.Access.ToString
        End Get
    End Property
    Public Overrides ReadOnly Property ConnectionStringDatabaseNameParameterIsApplicable() As Boolean
        Get
            Return False
        End Get
    End Property
    Public Overrides ReadOnly Property ConnectionStringDataSourceParameterIsApplicable() As Boolean
        Get
            Return True
        End Get
    End Property
    Public Overrides ReadOnly Property ConnectionStringPasswordParameterIsApplicable() As Boolean
        Get
            Return True
        End Get
    End Property
    Public Overrides ReadOnly Property ConnectionStringUsernameParameterIsApplicable() As Boolean
        Get
            Return False
        End Get
    End Property
    Public Overrides ReadOnly Property ConnectionStringUseTrustedConnectionParameterIsApplicable() As Boolean
        Get
            Return False
        End Get
    End Property
    Public Overrides ReadOnly Property IsConnectionStringManuallyEditable() As Boolean
        Get
            Return False
        End Get
    End Property
    Public Overrides ReadOnly Property IsDataSourceAFile() As Boolean
        Get
            Return True
        End Get
    End Property
    Public Overrides ReadOnly Property IsFileContainsRowHeaderApplicable As Boolean
        Get
            Return False
        End Get
    End Property
    Public Overrides ReadOnly Property IsDatabaseNameRequired() As Boolean
        Get
            ' Required flags follow applicability, so an Access connection needs a file but never
            ' a database name.
            Return ConnectionStringDatabaseNameParameterIsApplicable
        End Get
    End Property
    Public Overrides ReadOnly Property IsDataSourceRequired() As Boolean
        Get
            Return ConnectionStringDataSourceParameterIsApplicable
        End Get
    End Property
    Public Overrides ReadOnly Property DefaultDataSourceFileNameMask() As String
        Get
            ' Two patterns separated by a semicolon, so both .mdb and .accdb files match.
            Return "*.mdb;*.accdb"
        End Get
    End Property
    Protected Overrides Function GenerateConnectionString() As String
        Return GenerateConnectionString(Password)
    End Function
    Protected Overrides Function GenerateDisplayConnectionString() As String
        ' Len treats Nothing as 0, so a missing or empty password both give the form with no
        ' password segment.
        If Len(Password) = 0 Then
            Return GenerateConnectionString(Nothing)
        Else
            ' The mask is quoted like a real password, giving Jet OLEDB:Password="********".
            Return GenerateConnectionString("********")
        End If
    End Function


    Protected Overloads Function GenerateConnectionString(Password As String) As String
        If Len(Password) = 0 Then
            ' With DataSource a.mdb and version 12 this gives
            ' Provider=Microsoft.ACE.OLEDB.12.0;Data Source="a.mdb";Persist Security Info=False.
            Return String.Format("Provider=Microsoft.ACE.OLEDB.{0}.0;Data Source=""{1}"";Persist Security Info=False", OLEDBVersionNumber, DataSource)
        Else
            Return String.Format("Provider=Microsoft.ACE.OLEDB.{0}.0;Data Source=""{1}"";Jet OLEDB:Password={2}", OLEDBVersionNumber, DataSource, QuoteConnectionStringValue(Password))
        End If
    End Function

    ' Wraps a value in double quotes, doubling any embedded double quotes, so it stays a single value.
    Private Shared Function QuoteConnectionStringValue(Value As String) As String
        ' For ab"c this returns "ab""c". It is only reached with a non-empty value.
        Return """" & Value.Replace("""", """""") & """"
    End Function
    Public Overrides ReadOnly Property DataSourceCaption As String
        Get
            Return "Filename"
        End Get
    End Property


    Protected Overrides ReadOnly Property TableTypesToReturn() As String()
        Get
            ' Restricts the listed schema objects to these two types.
            Return New String() {"TABLE", "VIEW"}
        End Get
    End Property


End Class
