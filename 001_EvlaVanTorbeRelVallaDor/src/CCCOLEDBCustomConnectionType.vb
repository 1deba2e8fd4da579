Public Class CCCOLEDBCustomConnectionType
    Inherits CCCOLEDBBaseConnectionType

#Region "Default Properties"

Protected Overrides ReadOnly Property ConnectionTypeName() As String
  Get
    Return ImportSourceType.Custom.ToString()
  End Get
End Property

Public Overrides ReadOnly Property ConnectionTypeKey() As String
  Get
    Return ImportSourceType.Custom.ToString()
  End Get
End Property

Public Overrides Function GetSourceDescription(ByVal ImportLineFormats As FENSALIX_FileImportDefinition_LineFormatDataTable) As String
  ' The line formats are ignored here. The description is always the type name followed by the
  ' full connection string, for example "Custom [<connection string>]".
  Return String.Format("{0} [{1}]", Me.ToString, Me.ConnectionString)
End Function

Public Overrides ReadOnly Property ConnectionStringDatabaseNameParameterIsApplicable() As Boolean
  Get
    Return False
  End Get
End Property

Public Overrides ReadOnly Property ConnectionStringDataSourceParameterIsApplicable() As Boolean
  Get
    Return False
  End Get
End Property

Public Overrides ReadOnly Property ConnectionStringPasswordParameterIsApplicable() As Boolean
  Get
    Return False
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

''' <summary>
''' This is the only shown type whose connection string is stored as typed. Because every
''' ...IsApplicable flag is False, all other parameter setters ignore their values.
''' </summary>
Public Overrides ReadOnly Property IsConnectionStringManuallyEditable() As Boolean
  Get
    Return True
  End Get
End Property

Public Overrides ReadOnly Property IsDataSourceAFile() As Boolean
  Get
    Return False
  End Get
End Property

Public Overrides ReadOnly Property IsFileContainsRowHeaderApplicable() As Boolean
  Get
    Return False
  End Get
End Property

Public Overrides ReadOnly Property IsDatabaseNameRequired() As Boolean
  Get
    Return ConnectionStringDatabaseNameParameterIsApplicable
  End Get
End Property

Public Overrides ReadOnly Property IsDataSourceRequired() As Boolean
  Get
    Return ConnectionStringDataSourceParameterIsApplicable
  End Get
End Property

''' <summary>
''' This field tells the program which table types to return for the 
''' FindTableList() function
''' </summary>
Protected Overrides ReadOnly Property TableTypesToReturn() As String()
  Get
    ' Nothing makes FindTableList return every schema row, with no type filter and no
    ' '_FENSALIX%' exclusion.
    Return Nothing
  End Get
End Property

''' <summary>
'''   Returns the query that the CCCOLEDBBaseConnectionType class will use to find the number
'''   of rows in a data source.  This can be overridden in the subclasses.
''' </summary>
''' <param name="strTablename">
'''   The name of the table / worksheet / file to get the row count for.
''' </param>
''' <returns>
'''   The correct, formatted datarowcountquery
''' </returns>
Public Overrides Function GetQueryToFindDataSourceRowCount(ByVal strTablename As String) As FENSALIXDataRowCountQuery
  ' There is no COUNT wrapper here. The full data query is returned and flagged False, meaning
  ' it is not a count query.
  Return New FENSALIXDataRowCountQuery(GetQueryToFindDataSourceData(strTablename), False)
End Function

#End Region 'Default Members
End Class
