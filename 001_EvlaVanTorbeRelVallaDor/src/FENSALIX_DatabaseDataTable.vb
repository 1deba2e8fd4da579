Public Class FENSALIX_DatabaseDataTable
  Inherits baseFENSALIX_DatabaseDataTable


#Region "Constructors"

  <Obsolete("Use FENSALIXObjectFactory to create this DataTable")> _
  Public Sub New()

  End Sub

  Protected Sub New(ByVal ThisOverloadIgnoresObsoleteWarning As Boolean)
  End Sub

#End Region

#Region "Misc Methods"
  ''' <summary>
  ''' Raised by the TableAdapter when a SELECT is performed on the table
  ''' Updates <see cref="FENSALIXTable.m_SelectCommandText"/> with the actual statement
  ''' </summary>
  ''' <param name="CommandText"></param>
  ''' <remarks></remarks>
  Public Overrides Sub JustBuiltSelectCommandText(ByVal CommandText As String)
    MyBase.JustBuiltSelectCommandText(CommandText)
  End Sub

#End Region

#Region "DataTable Events"


  Public Overrides Sub CustomDefaultValues(ByVal Row As FENSALIX_DatabaseRow)
    'put custom code here which will be used to create a new default row
    'defaults assigned here will override the defaults assigned in the 
    'designer (on the DataSet).

    Row.UseTrustedConnection = False
    Row.IsEnabled = True
    Row.IsFixed = False
    Row.SupportsTasks = False

    'Set to false so it encrypts the password on save
    Row.IsPasswordEncrypted = False

    Row.SupportsReports = False
  End Sub

#End Region

#Region "Retrieve Data"

  Public Shared Function CreateDBInfo(ByVal Row As FENSALIX_DatabaseRow) As FENSALIXDatabaseConnectInfo
    Dim LogicalDatabaseName As String = Row.LogicalDatabaseName
    ' Len is 0 for both Nothing and "", so either one makes the physical name serve as the logical
    ' name.
    If Len(LogicalDatabaseName) = 0 Then
      LogicalDatabaseName = Row.DatabaseName
    End If
    ' UseTrustedConnection must hold a value, because .Value throws on a null Nullable. The other
    ' nullable flags fall back to False.
    Dim DBInfo As New FENSALIXUserDatabaseConnectInfo(LogicalDatabaseName, Row.ServerName, Row.DatabaseName, Row.UseTrustedConnection.Value, Row.LoginName, Row.IsFixed.GetValueOrDefault(), Row.Password, Row.IsEnabled.GetValueOrDefault())
    If Row.Number.HasValue Then
      DBInfo.CompassPasswordVersion = Row.Number.Value
    End If
    DBInfo.SupportsTasks = Row.SupportsTasks.GetValueOrDefault()
    DBInfo.SupportsReports = Row.SupportsReports.GetValueOrDefault()
    'If there is not yet a DatabaseVersion and we need one put in a 
    'temp one so the Server won't crash
    If DBInfo.ShouldHaveDatabaseVersionInfo = True Then
      DBInfo.SetDatabaseVersion(New FENSALIXVersionUnknown("<Waiting>"))
    End If
    Return DBInfo
  End Function

  ''' <summary>
  ''' Reads the specified database connectinfo from _FENSALIX_Database
  ''' REMOVED tblFENSALIX_Database, no other info is really needed - use the SavePassword method to store the password changes.
  ''' </summary>
  ''' <param name="LogicalDatabaseName"></param>
  ''' <returns></returns>
  ''' <remarks></remarks>
  Public Overloads Shared Function GetDBInfo(ByVal LogicalDatabaseName As String,
    Optional ByVal UserProps As FENSALIXUserProps = Nothing) As FENSALIXDatabaseConnectInfo
    ' Disabled databases are rejected unless the other overload is called with True.
    Return GetDBInfo(LogicalDatabaseName, False, UserProps)
  End Function

  ''' <summary>
  ''' Reads the specified database connectinfo from _FENSALIX_Database
  ''' REMOVED tblFENSALIX_Database, no other info is really needed - use the SavePassword method to store the password changes.
  ''' </summary>
  ''' <param name="LogicalDatabaseName"></param>
  ''' <returns></returns>
  ''' <remarks></remarks>
  Public Overloads Shared Function GetDBInfo(ByVal LogicalDatabaseName As String,
                                             ByVal ReturnDBInfoForDisabledDatabase As Boolean,
                                             Optional ByVal UserProps As FENSALIXUserProps = Nothing) As FENSALIXDatabaseConnectInfo
    Dim DBInfo As FENSALIXDatabaseConnectInfo
    Dim DatabaseTable As FENSALIX_DatabaseDataTable = FENSALIXObjectFactory.CreateObject(Of FENSALIX_DatabaseDataTable)(Nothing)
    DatabaseTable.UserProps = UserProps
    Dim ViewDS As FENSALIXDataViewDataSet = FENSALIXDataViewDataSet.CreateDataViewDefault(DatabaseTable)
    ViewDS.Columns.AddAllColumns(False, False)
    ' A row matches only if both its physical and its logical name equal the requested name. A row
    ' whose logical name differs from its physical name is never found here and falls through to
    ' the in-memory list.
    ViewDS.Filters.AddRow(LogicAndOr.[And], DatabaseTable.DatabaseNameColumn, FilterOperator.OperatorEquals, LogicalDatabaseName, False)
    ViewDS.Filters.AddRow(LogicAndOr.And, DatabaseTable.LogicalDatabaseNameColumn, FilterOperator.OperatorEquals, LogicalDatabaseName, False)
    DatabaseTable.TableAdapter.Load(DatabaseTable, ViewDS)
    ' Zero rows, or more than one, go to the registered connection list. Only a single table row
    ' is checked for IsEnabled. A disabled database found in the list is returned even when
    ' ReturnDBInfoForDisabledDatabase is False.
    If DatabaseTable.Count = 1 Then
      If Not DatabaseTable(0).IsEnabled.GetValueOrDefault() AndAlso
         Not ReturnDBInfoForDisabledDatabase Then
        Throw New FENSALIXTechnicalException(String.Format("Database '{0}' is not enabled", LogicalDatabaseName))
      End If
      DBInfo = CreateDBInfo(DatabaseTable(0))
    Else
      'Not yet in the _FENSALIX_Database table
      DBInfo = FENSALIXDatabaseConnectInfoList.FindDatabaseConnectInfo(LogicalDatabaseName)
      If DBInfo Is Nothing Then
        Throw New FENSALIXTechnicalException(String.Format("No Database information found for database '{0}'", LogicalDatabaseName))
      End If
    End If

    ' Both paths are validated. Broken rules raise a FENSALIXDataValidationException instead of
    ' returning the info.
    Dim BrokenRules As FENSALIXBrokenRulesList = FENSALIXDatabaseConnectionLibrary.CheckDBConnectionInfo(DBInfo)
    BrokenRules.UserProps = UserProps
    If BrokenRules.IsAllValid = False Then
      Throw New FENSALIXDataValidationException("Invalid Database Connection", BrokenRules, Nothing)
    End If

    Return DBInfo
  End Function

    Public Shared Sub CreateDBInfosFromDatabaseRows()
        Using KnownDatabases As FENSALIX_DatabaseDataTable = GetAllDatabaseRows()
            Dim connections() As FENSALIXDatabaseConnectInfo = FENSALIXDatabaseConnectInfoList.GetDatabaseConnectInfos()
            ' All user connections are removed before the table rows are re-added. This way
            ' databases deleted from the table drop out of the list, while the system connections
            ' stay.
            For i As Integer = 0 To connections.Length - 1
                Dim UserConnection As FENSALIXUserDatabaseConnectInfo = TryCast(connections(i), FENSALIXUserDatabaseConnectInfo)
                If Not UserConnection Is Nothing Then
                    FENSALIXDatabaseConnectInfoList.Remove(UserConnection)
                End If
            Next

            For Each CBRow As FENSALIX_DatabaseRow In KnownDatabases
                If ShouldAddDatabaseToConnectionList(CBRow) Then
                    FENSALIXDatabaseConnectInfoList.AddIfNotExists(CreateDBInfo(CBRow))
                End If

                ' Disabled rows are always registered as disabled. When
                ' IncludeDisabledDatabasesInConnectionList lets them in, they also go through
                ' AddIfNotExists above.
                If Not CBRow.IsEnabled.GetValueOrDefault() Then
                    FENSALIXDatabaseConnectInfoList.AddDisabledIfNotExists(CreateDBInfo(CBRow))
                End If
            Next
        End Using
    End Sub

    ''' <summary>
    ''' Enabled rows are always added. For disabled rows, True adds them and False skips them. Any
    ''' other value adds them only in a development environment.
    ''' </summary>
    Private Shared Function ShouldAddDatabaseToConnectionList(row As FENSALIX_DatabaseRow) As Boolean
        If row.IsEnabled.GetValueOrDefault() Then
            Return True
        ElseIf IncludeDisabledDatabasesInConnectionList = AutoBoolean.True Then
            Return True
        ElseIf IncludeDisabledDatabasesInConnectionList = AutoBoolean.False Then
            Return False
        End If
        Return FENSALIXEnvironmentLibrary.IsDevelopmentEnvironment()
    End Function

    Public Shared Property IncludeDisabledDatabasesInConnectionList As AutoBoolean = AutoBoolean.False

  Public Shared Function GetAllDatabaseRows() As FENSALIX_DatabaseDataTable
    ' The caller owns the returned table. CreateDBInfosFromDatabaseRows disposes it with Using.
    Dim KnownDatabases As FENSALIX_DatabaseDataTable = FENSALIXObjectFactory.CreateObject(Of FENSALIX_DatabaseDataTable)()
    Dim ViewDS As FENSALIXDataViewDataSet = FENSALIXDataViewDataSet.CreateDataView(KnownDatabases)

    ViewDS.Columns.AddAllColumns(False, False)
    Try
      KnownDatabases.TableAdapter.Load(KnownDatabases, ViewDS)
    Catch ex As Exception
      FENSALIXApplicationLoggingLibrary.WriteException(ex, "Error loading records from _FENSALIX_Database table", Nothing)
      KnownDatabases.Clear()
      KnownDatabases.TableAdapter.LoadFromOtherDatabase(KnownDatabases, ViewDS, FENSALIXDatabaseConnectInfo.DefaultDatabaseDBInfo)
    End Try

    Return KnownDatabases
  End Function

  ''' <summary>
  ''' Load the data table with the known system databases based on what is currently setup in teh FENSALIXDatabaseConnectInfoList
  ''' NOTE: This call will set the DataTable.AllowReloadData to False and call AcceptChanges when finished.  
  ''' </summary>
  ''' <remarks></remarks>
  Public Sub LoadWithSystemDatabases()
    LoadWithSystemDatabases(True, True, True, True)
  End Sub
  Public Sub LoadWithSystemDatabases(ByVal IncludeDefault As Boolean,
                                     ByVal IncludeMessageStore As Boolean,
                                     ByVal IncludeOffline As Boolean,
                                     ByVal IncludeOther As Boolean)
    ' The rows are built by hand, not read from the table. AcceptChanges marks them Unchanged, so
    ' a save does not insert them.
    Me.AllowReloadData = False
    Me.BeginLoadData()
    For Each SystemDB As FENSALIXDatabaseConnectInfo In FENSALIXDatabaseConnectInfoList.GetDatabaseConnectInfos()
      If SystemDB.IsSystem Then
        'Found a system database - see if it's a require one
        If SystemDB Is FENSALIXDatabaseConnectInfo.DefaultDatabaseDBInfo Then
          If IncludeDefault Then
            Me.AddRow(NewRow(SystemDB))
          End If
        ElseIf SystemDB Is FENSALIXDatabaseConnectInfoList.FindMessageStoreDatabaseConnectInfo() Then
          If IncludeMessageStore Then
            Me.AddRow(NewRow(SystemDB))
          End If
        ElseIf SystemDB Is FENSALIXDatabaseConnectInfoList.FindOfflineDatabaseConnectInfo(FENSALIXDatabaseConnectInfo.DefaultDatabaseDBInfo.LogicalDatabaseName) Then
          If IncludeOffline Then
            Me.AddRow(NewRow(SystemDB))
          End If
        Else
          'This is some other system database
          If IncludeOther Then
            Me.AddRow(NewRow(SystemDB))
          End If
        End If
      End If
    Next
    Me.EndLoadData()
    Me.AcceptChanges()
  End Sub

  Private Shared m_ExtraSystemDatabases As System.Collections.Generic.List(Of FENSALIXDatabaseConnectInfo)
  Public Shared ReadOnly Property ExtraSystemDatabases() As System.Collections.Generic.List(Of FENSALIXDatabaseConnectInfo)
    Get
      ' The list is built on first access and kept for the life of the process. Databases
      ' registered or enabled later are not picked up.
      If m_ExtraSystemDatabases Is Nothing Then
        Dim SystemDatabases As New System.Collections.Generic.List(Of FENSALIXDatabaseConnectInfo)
        For Each SystemDB As FENSALIXDatabaseConnectInfo In FENSALIXDatabaseConnectInfoList.GetDatabaseConnectInfos(True, False)
          ' The main system database is left out here. AddRowForMainSystemDatabase adds it
          ' instead.
          If SystemDB IsNot FENSALIXDatabaseConnectInfo.MainSystemDatabaseDBInfo AndAlso
             SystemDB.IsCAFMainDataBase() AndAlso
             SystemDB.IsEnabled Then
            SystemDatabases.Add(SystemDB)
          End If
        Next
        m_ExtraSystemDatabases = SystemDatabases
      End If

      Return m_ExtraSystemDatabases
    End Get
  End Property

  Public Sub AddRowsForExtraSystemDatabases(ByVal FilterForSupportsReports As Boolean?)
    '<ExtraDatabase name string>.CAF_Template_Library table - find a report, if there are
    'none then hide the database, otherwise maybe add the database to the reports folder list
    For Each SystemDB As FENSALIXDatabaseConnectInfo In ExtraSystemDatabases
      ' A FilterForSupportsReports of Nothing adds every extra system database.
      If Not FilterForSupportsReports.HasValue OrElse
         SystemDB.SupportsReports = FilterForSupportsReports.Value Then

        'Now create the table row and insert it so it shows up on top
        Dim NewDatabaseRow As FENSALIX_DatabaseRow = Me.NewRow(SystemDB)
        ' The real name goes into LogicalDatabaseName first, because DatabaseName is then
        ' overwritten with display text.
        NewDatabaseRow.LogicalDatabaseName = NewDatabaseRow.DatabaseName
        ' For example, "Sales" becomes "Sales (Main database)", cut to the column's MaxLength.
        NewDatabaseRow.DatabaseName = FENSALIXStringLibrary.TruncateText(Me.DatabaseNameColumn.MaxLength, NewDatabaseRow.DatabaseName + " (Main database)", True)
        ' Each row goes in at index 0, so the last database in ExtraSystemDatabases ends up at the
        ' top.
        Me.Rows.InsertAt(NewDatabaseRow, 0)
      End If
    Next
  End Sub

  Public Sub AddRowForMainSystemDatabase()
    Dim NewDatabaseRow As FENSALIX_DatabaseRow = Me.NewRow(FENSALIXDatabaseConnectInfo.MainSystemDatabaseDBInfo)
    ' LogicalDatabaseName keeps the value that NewRow copied from the connect info.
    NewDatabaseRow.DatabaseName = FENSALIXStringLibrary.TruncateText(Me.DatabaseNameColumn.MaxLength, NewDatabaseRow.DatabaseName + " (Main database)", True)
    Me.Rows.InsertAt(NewDatabaseRow, 0)
  End Sub

  Public Overloads Function NewRow(ByVal DbInfo As FENSALIXDatabaseConnectInfo) As FENSALIX_DatabaseRow
    Dim Row As FENSALIX_DatabaseRow = Me.NewRow()
    ' Neither Password nor IsPasswordEncrypted is copied, so these rows carry no password.
    Row.DatabaseName = DbInfo.PhysicalDatabaseName
    Row.LogicalDatabaseName = DbInfo.LogicalDatabaseName
    ' A new Guid is made on every call. Rows built from the same connect info never share a
    ' DatabaseID.
    Row.DatabaseID = Guid.NewGuid()
    Row.UseTrustedConnection = DbInfo.UseTrustedConnection
    Row.LoginName = DbInfo.LoginName
    Row.Number = DbInfo.CompassPasswordVersion
    Row.SupportsTasks = DbInfo.SupportsTasks
    Row.SupportsReports = DbInfo.SupportsReports
    Row.IsFixed = DbInfo.IsFixed
    Row.IsEnabled = DbInfo.IsEnabled
    Return Row
  End Function

  Public Sub FinishOffLoadedData()
    For Each CBRow As FENSALIX_DatabaseRow In Me.Rows
      If Len(CBRow.LogicalDatabaseName) = 0 OrElse
         Not CBRow.IsFixed Then
        'Set logical database name to the physical
        CBRow.LogicalDatabaseName = CBRow.DatabaseName
        ' AcceptChanges keeps this derived name from showing up as a pending edit.
        CBRow.AcceptChanges()
      End If
    Next

    'Decrypt the passwords
    If Me.UseTrustedConnectionColumn.IsColumnLoaded AndAlso
       Me.IsPasswordEncryptedColumn.IsColumnLoaded AndAlso
       Me.PasswordColumn.IsColumnLoaded Then
      For Each CBRow As FENSALIX_DatabaseRow In Me.Rows
        'Decrypt the password
        If Not CBRow.UseTrustedConnection.GetValueOrDefault() AndAlso
           CBRow.IsPasswordEncrypted.HasValue AndAlso
           CBRow.IsPasswordEncrypted.Value AndAlso
           (Len(CBRow.Password) > 0) Then
          ' Decryption only runs when all three columns were loaded, and only for non-trusted rows
          ' that hold a non-empty encrypted password.
          CBRow.Password = FENSALIXLoginDecryptionLibrary.PerformDecrypt(CBRow.Password)
          ' AcceptChanges keeps the decrypted text from counting as a change to save.
          CBRow.AcceptChanges()
        End If
      Next
    End If
  End Sub

#End Region

#Region "DefaultValuesFromMetaData"

  Public Overrides Sub DefaultValuesFromMetaData(ByVal Row As FENSALIXDataRow)

  End Sub
#End Region

#Region "SetLinkedColumns"

  Public Overrides Sub SetLinkedColumns(ByVal Row As FENSALIXDataRow, ByVal ColumnsAlreadyLoaded() As FENSALIXDataColumn, ByVal LinkedColumnsNeeded() As FENSALIXDataColumn)

  End Sub

#End Region



End Class
