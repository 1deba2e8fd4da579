' Checks database connections by running small test queries, each inside a transaction scope
' opened for one connection info, and reports failures as broken-rule lists rather than
' exceptions. InitialiseSystemDatabases is the one method here that throws: it first tests
' connectivity for the connect infos it is given, and only if all of them pass does it query a
' system table on the default database. Each test records its result in the info's
' DBConnectionStatus, and later checks read that status to decide whether to skip the database. So
' an info once marked Valid is not tested again by CheckDBConnectionInfo. InitialiseUserDatabases
' does nothing unless a default database info exists.
Imports System.Data.SqlClient
Imports EvlaVan.TorbeRel.VallaDor.DataAccess

Public Class FENSALIXDatabaseConnectionLibrary
  Inherits DataAccess.CCCbaseDataLibrary(Of FENSALIXDatabaseConnectionLibrary)

  Public Sub New()
    MyBase.New(False)
  End Sub

  Public Sub New(ByVal UseAsLocalInstance As Boolean)
    MyBase.New(UseAsLocalInstance)
  End Sub

  Public Shared Sub InitialiseSystemDatabases()
    Dim blrBrokenRules As FENSALIXBrokenRulesList

    ' Passing True re-tests infos already marked Invalid, so an earlier failed attempt does not
    ' stick.
    blrBrokenRules = CheckDBConnectionInfos(FENSALIXDatabaseConnectInfoList.GetDatabaseConnectInfos(True, False), True)

    If blrBrokenRules.IsAllValid Then
      ' The command test's result replaces the connectivity result. That is only sound because
      ' this line is reached when connectivity had no broken rules. With no default database, only
      ' connectivity is checked.
      If Not FENSALIXDatabaseConnectInfo.DefaultDatabaseDBInfo Is Nothing Then
        blrBrokenRules = TestDatabaseCommandExecution(FENSALIXDatabaseConnectInfo.DefaultDatabaseDBInfo)
      End If
    End If

    If Not blrBrokenRules.IsAllValid Then
      Throw New FENSALIXTechnicalException("One or more database connections is not valid: " & blrBrokenRules.GetBrokenRulesText())
    End If
  End Sub

  Public Shared Sub InitialiseUserDatabases()
    If Not FENSALIXDatabaseConnectInfo.DefaultDatabaseDBInfo Is Nothing Then
      Call FENSALIXMetaData.InitialiseForDatabase(FENSALIXDatabaseConnectInfo.DefaultDatabaseDBInfo)

      Call FENSALIX_DatabaseDataTable.CreateDBInfosFromDatabaseRows()
    End If
  End Sub

  ''' <summary>
  ''' Rules from every info are appended into one list, so one bad connection makes the whole result
  ''' invalid while the remaining infos are still tested.
  ''' </summary>
  Public Shared Function CheckDBConnectionInfos(ByVal DBInfos() As FENSALIXDatabaseConnectInfo, ByVal RecheckConnectionsIfInvalid As Boolean) As FENSALIXBrokenRulesList
    Dim objBrokenRules As New FENSALIXBrokenRulesList
    Dim objDatabaseInfo As FENSALIXDatabaseConnectInfo

    For Each objDatabaseInfo In DBInfos
      objBrokenRules.AppendRules(CheckDBConnectionInfo(objDatabaseInfo, RecheckConnectionsIfInvalid))
    Next

    Return objBrokenRules
  End Function

  Public Shared Function CheckDBConnectionInfos(ByVal DBInfos() As FENSALIXDatabaseConnectInfo) As FENSALIXBrokenRulesList
    Return CheckDBConnectionInfos(DBInfos, False)
  End Function

  Public Shared Function CheckDBConnectionInfo(ByVal DBInfo As FENSALIXDatabaseConnectInfo) As FENSALIXBrokenRulesList
    Return CheckDBConnectionInfo(DBInfo, False)
  End Function

  ''' <summary>
  ''' Check whether connection to the specified DB can be established.  Note, once the status is set to valid or invalid it is not rechecked, .
  ''' </summary>
  ''' <param name="DBInfo"></param>
  ''' <returns></returns>
  ''' <remarks></remarks>
  Public Shared Function CheckDBConnectionInfo(ByVal DBInfo As FENSALIXDatabaseConnectInfo, ByVal RecheckConnectionIfInvalid As Boolean) As FENSALIXBrokenRulesList
    Dim objBrokenRules As FENSALIXBrokenRulesList


    ' Untested infos are always tested, and Invalid ones only when the caller asks. Valid ones
    ' fall to the else branch and return an empty list without touching the database.
    If DBInfo.DBConnectionStatus = DBConnectionStatus.Untested OrElse (DBInfo.DBConnectionStatus = DBConnectionStatus.Invalid AndAlso RecheckConnectionIfInvalid) Then
      objBrokenRules = TestDatabaseConnection(DBInfo)
      ' When the default login fails, the other CompassPasswordVersion (1 to 2, or 2 to 1) is
      ' tried once, and the original value is restored if that also fails. Any other version value
      ' gets no retry. The returned rules come from the last attempt, so a successful retry yields
      ' an empty list.
      If Not objBrokenRules.IsAllValid AndAlso DBInfo.UseCompassDefaultLoginName Then
        ' check whether both cz methods are there and that we need to switch between old and new verions of compass logins
        If DBInfo.CompassPasswordVersion = 1 Then
          DBInfo.CompassPasswordVersion = 2
          objBrokenRules = TestDatabaseConnection(DBInfo)
          If Not objBrokenRules.IsAllValid Then
            DBInfo.CompassPasswordVersion = 1
          End If

        ElseIf DBInfo.CompassPasswordVersion = 2 Then
          DBInfo.CompassPasswordVersion = 1
          objBrokenRules = TestDatabaseConnection(DBInfo)
          If Not objBrokenRules.IsAllValid Then
            DBInfo.CompassPasswordVersion = 2
          End If

        End If
      End If
    Else
      ' no need to recheck 
      objBrokenRules = New FENSALIXBrokenRulesList
    End If

    Return objBrokenRules

  End Function

  Public Shared Function TestDatabaseConnection(ByVal DBInfo As FENSALIXDatabaseConnectInfo) As FENSALIXBrokenRulesList
    Dim objBrokenRules As New FENSALIXBrokenRulesList
    Dim objCommandParameters As FENSALIXDataCommandParameters

    ' The scope is built from this DBInfo so the query runs on its connection. Complete is called
    ' only after the query succeeds.
    Using objTransactionScope As New FENSALIXTransactionScope(DBInfo)
      With FENSALIXDatabaseConnectionLibrary.GetInstance()
        objCommandParameters = New FENSALIXDataCommandParameters("SELECT 1", CommandType.Text, "", Nothing)

        ' create a new transaction scope in order to open a connection for configured for the specified DB's params
        Try
          Call .DataCommandLibrary.CommandExecuteScalar(Of Boolean)(False, objCommandParameters)
          objTransactionScope.Complete()
          DBInfo.DBConnectionStatus = DBConnectionStatus.Valid
        Catch ex As Exception
          Dim strErrorMessage As String

          strErrorMessage = "Unable to connect to database '" & DBInfo.LogicalDatabaseName & "' with the specified connection details (From " & DBInfo.ConnectionSource & "): " & vbCrLf

          ' Connection details are added only in a development environment, and even then the
          ' password shows as asterisks, or as blank when it is empty.
          If FENSALIXEnvironmentLibrary.IsDevelopmentEnvironment Then
            strErrorMessage &= "LoginName:" & DBInfo.LoginName & vbCrLf
            strErrorMessage &= "Password:" & If(String.IsNullOrEmpty(DBInfo.Password), "", "********") & vbCrLf
            strErrorMessage &= "UseCompassDefaultLoginName:" & DBInfo.UseCompassDefaultLoginName & vbCrLf
            strErrorMessage &= "UseTrustedConnection:" & DBInfo.UseTrustedConnection & vbCrLf
            strErrorMessage &= "FullDatabaseDescription:" & DBInfo.FullDatabaseDescription & vbCrLf
            strErrorMessage &= "Exception:" & ex.Message
          End If

          objBrokenRules.Add(strErrorMessage)
          ' Marking the info Invalid lets a later CheckDBConnectionInfo call skip it unless a
          ' recheck is requested.
          DBInfo.DBConnectionStatus = DBConnectionStatus.Invalid
        End Try

      End With
    End Using

    Return objBrokenRules
  End Function

  Public Shared Function TestDatabaseCommandExecution(ByVal DBInfo As FENSALIXDatabaseConnectInfo) As FENSALIXBrokenRulesList
    Dim objBrokenRules As New FENSALIXBrokenRulesList
    Dim objCommandParameters As FENSALIXDataCommandParameters

    Using objTransactionScope As New FENSALIXTransactionScope(DBInfo)
      With FENSALIXDatabaseConnectionLibrary.GetInstance()
        ' Reading _FENSALIX_DataSource also proves the system table exists and can be queried,
        ' beyond just connecting.
        objCommandParameters = New FENSALIXDataCommandParameters("SELECT COUNT(*) FROM _FENSALIX_DataSource", CommandType.Text, "", Nothing)

        ' create a new transaction scope in order to open a connection for configured for the specified DB's params
        Try
          Call .DataCommandLibrary.CommandExecuteScalar(Of Boolean)(objCommandParameters)
          objTransactionScope.Complete()
          DBInfo.DBConnectionStatus = DBConnectionStatus.Valid
        Catch ex As Exception
          objBrokenRules.Add("Unable to execute commands against the database '" & DBInfo.LogicalDatabaseName & "' with the specified connection details (From " & DBInfo.ConnectionSource & "): " & vbCrLf & ex.Message)
          ' This overwrites the status set by the connection test, so an info that connects but
          ' cannot read the table ends up Invalid and is tested again on the next recheck.
          DBInfo.DBConnectionStatus = DBConnectionStatus.Invalid
        End Try

      End With
    End Using

    Return objBrokenRules
  End Function

End Class
