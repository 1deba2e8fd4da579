''' <summary>
''' This class creates OLE-DB connection types - it is a factory class
''' </summary>
Public Class CCCOLEDBConnectionTypeFactory

  ''' <summary>
  ''' Matches the key against four names ignoring letter case and builds the matching subclass
  ''' through the object factory. A null key fails the first check, and a key matching none of the
  ''' four fails the check in the last branch; if that check returns, the result is Nothing.
  ''' </summary>
  Public Shared Function CreateConnectionType(ByVal strConnectionTypeKey As String) As CCCOLEDBBaseConnectionType
    Dim PLOut As CCCOLEDBBaseConnectionType

    FENSALIXCheck.CheckCondition(strConnectionTypeKey IsNot Nothing, "Unknown ConnectionTypeKey - None specified")

    If String.Compare(strConnectionTypeKey, "Access", True) = 0 Then
      PLOut = FENSALIXObjectFactory.CreateObject(Of CCCOLEDBAccessConnectionType)()
    ElseIf String.Compare(strConnectionTypeKey, "Excel", True) = 0 Then
      PLOut = FENSALIXObjectFactory.CreateObject(Of CCCOLEDBExcelConnectionType)()
    ElseIf String.Compare(strConnectionTypeKey, "SQLServer", True) = 0 Then
      PLOut = FENSALIXObjectFactory.CreateObject(Of CCCOLEDBSQLServerConnectionType)()
      ElseIf String.Compare(strConnectionTypeKey, "Custom", True) = 0 Then
          PLOut = FENSALIXObjectFactory.CreateObject(Of CCCOLEDBCustomConnectionType)()
      Else
      FENSALIXCheck.CheckCondition(False, "Unknown ConnectionTypeKey '{0}'", strConnectionTypeKey)
      PLOut = Nothing
    End If

    Return PLOut
  End Function

  ''' <summary>
  ''' Builds a connection type from its key and then copies each setting into it through its public
  ''' property.
  ''' </summary>
  Public Shared Function CreateConnectionType(ByVal strConnectionTypeKey As String, _
                                                        ByVal strConnectionString As String, _
                                                        ByVal strDataSource As String, _
                                                        ByVal strDataSourceFileMask As String, _
                                                        ByVal strDatabaseName As String, _
                                                        ByVal blnUseTrustedAuthentication As Boolean, _
                                                        ByVal strUsername As String, _
                                                        ByVal strPassword As String, _
                                                        ByVal blnFileContainsRowHeader As Boolean) As CCCOLEDBBaseConnectionType

    Dim cpl As CCCOLEDBBaseConnectionType = CreateConnectionType(strConnectionTypeKey)

    ' Each setter keeps its value only when the subclass marks that parameter as applicable, and
    ' raises DataChanged when it does. For example, an Excel type ignores Username and Password,
    ' and a Custom type ignores DataSource and keeps only ConnectionString. A null string becomes
    ' an empty string.
    cpl.ConnectionString = strConnectionString
    cpl.DataSource = strDataSource
    ' An empty mask makes FileNameMask fall back to the always-matching pattern "^.*$", not to the
    ' subclass default.
    cpl.DataSourceFileNameMask = strDataSourceFileMask
    cpl.DatabaseName = strDatabaseName
    cpl.UseTrustedConnection = blnUseTrustedAuthentication
    cpl.Username = strUsername
    cpl.Password = strPassword
    cpl.FileContainsRowHeader = blnFileContainsRowHeader

    Return cpl
  End Function

  ''' <summary>
  ''' Makes a second object of the same key by reading every property of the original. Only manually
  ''' editable types keep the connection string, because the setter drops it otherwise. A generated
  ''' string, such as an Excel one, is rebuilt from the copied DataSource and FileContainsRowHeader.
  ''' </summary>
  Public Shared Function CreateConnectionType(ByVal OriginalConnectionType As CCCOLEDBBaseConnectionType) As CCCOLEDBBaseConnectionType
    FENSALIXCheck.CheckNotNothing(OriginalConnectionType, "OriginalConnectionType")

    Return CreateConnectionType(OriginalConnectionType.ConnectionTypeKey, _
                                                        OriginalConnectionType.ConnectionString, _
                                                        OriginalConnectionType.DataSource, _
                                                        OriginalConnectionType.DataSourceFileNameMask, _
                                                        OriginalConnectionType.DatabaseName, _
                                                        OriginalConnectionType.UseTrustedConnection, _
                                                        OriginalConnectionType.Username, _
                                                        OriginalConnectionType.Password, _
                                                        OriginalConnectionType.FileContainsRowHeader)
  End Function

  ''' <summary>
  ''' Same as the two-argument overload, with a non-OLE-DB definition treated as an error.
  ''' </summary>
  Public Shared Function CreateConnectionType(ByVal dstIDef As FENSALIXFileImportDefinitionDataSet) As CCCOLEDBBaseConnectionType
    Return CreateConnectionType(dstIDef, True)
  End Function

  Public Shared Function CreateConnectionType(ByVal dstIDef As FENSALIXFileImportDefinitionDataSet, ByVal ThrowExceptionIfNotValid As Boolean) As CCCOLEDBBaseConnectionType

    FENSALIXCheck.CheckNotNothing(dstIDef, "dstIDef")

    ' Reads only the first ImportDefinition row. The name of its ImportSourceType enum value
    ' serves as the factory key, as in "Excel" or "Custom". FileNameFormat becomes the data source
    ' file mask. Null flags become False through GetValueOrDefault.
    If FENSALIXImportSession.CheckIsImportSourceTypeOLEDBType(dstIDef.ImportDefinition.Item(0).ImportSourceType.GetValueOrDefault()) Then
      Return CreateConnectionType(dstIDef.ImportDefinition.Item(0).ImportSourceType.GetValueOrDefault().ToString(), _
                                            dstIDef.ImportDefinition.Item(0).OLEDBCustomConnectionString, _
                                                        dstIDef.ImportDefinition.Item(0).OLEDBDataSource, _
                                                        dstIDef.ImportDefinition.Item(0).FileNameFormat, _
                                                        dstIDef.ImportDefinition.Item(0).OLEDBDatabaseName, _
                                                        dstIDef.ImportDefinition.Item(0).OLEDBTrustedAuth.GetValueOrDefault(), _
                                                        dstIDef.ImportDefinition.Item(0).OLEDBUser, _
                                                        dstIDef.ImportDefinition.Item(0).OLEDBPassword, _
                                                        dstIDef.ImportDefinition.Item(0).IncludesRowHeader.GetValueOrDefault())
    Else
      ' With ThrowExceptionIfNotValid False, a non-database definition gives Nothing without
      ' running the check.
      If (ThrowExceptionIfNotValid) Then
        FENSALIXCheck.CheckCondition(False, "Specified import definition is not a Database import")
      End If

      Return Nothing
    End If

  End Function

End Class
