Imports System.Diagnostics
Imports System.IO

' The framework keeps its connections and caches per process: the test classes run one after another.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' The framework's database on MariaDB, made by its own upgrade scripts (001/src/Database, copied beside the tests)
''' through CCCSQLUpgradeLibrary, on a database of this class's own name, with the login .ci/run creates.
''' </summary>
Public Class DatabaseTests
    Implements IClassFixture(Of DatabaseTests.FreshDatabase)

    ''' <summary>The test database, made once for the class from nothing: its version after the scripts and the issues they gave.</summary>
    Public Class FreshDatabase
        Implements IDisposable
        ' The process's id in the name keeps runs from other worktrees of this machine apart.
        Public ReadOnly DBInfo As FENSALIXDatabaseConnectInfo = Connect("vallador_test_database_" & Process.GetCurrentProcess().Id)
        Public ReadOnly Issues As New FENSALIXBrokenRulesList
        Public ReadOnly Version As FENSALIXVersion

        Public Sub New()
            CCCSQLUpgradeLibrary.DropDatabaseIfExists(DBInfo, Nothing, Issues)
            CCCSQLUpgradeLibrary.EnsureDatabaseExists(DBInfo, Issues)
            Version = DatabaseCommands.Upgrade(DBInfo, "CCCFramework", ScriptsFolder, Issues)
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
            CCCSQLUpgradeLibrary.DropDatabaseIfExists(DBInfo, Nothing, New FENSALIXBrokenRulesList)
            FENSALIXDatabaseConnectInfoList.Clear()
        End Sub
    End Class

    Private ReadOnly Db As FreshDatabase

    Public Sub New(Db As FreshDatabase)
        Me.Db = Db
    End Sub

    Private Shared ReadOnly ScriptsFolder As String = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Database")

    ''' <summary>
    ''' A connection as a host's settings give it (the password encrypted), registered with the framework as its only
    ''' one: the first is the default database, where the framework reads its metadata.
    ''' </summary>
    Friend Shared Function Connect(DatabaseName As String) As FENSALIXDatabaseConnectInfo
        FENSALIXConfigLibrary.ReadConfigFromMyAppConfigFile()
        FENSALIXObjectFactory.InitialiseForAssembly(GetType(CCCDataTable).Assembly, AssemblyType.Common)
        Dim DBInfo As New FENSALIXDatabaseConnectInfo(DatabaseName, "localhost", DatabaseName, False, "vallador", FENSALIXLoginEncryptionLibrary.PerformEncrypt("vallador"))
        DBInfo.ProviderName = "MySql.Data.MySqlClient"
        FENSALIXDatabaseConnectInfoList.Clear()
        FENSALIXDatabaseConnectInfoList.Add(DBInfo)
        Return DBInfo
    End Function

    ''' <summary>The database made afresh by the example's upgrade areas (the framework's scripts, then the example's).</summary>
    Friend Shared Sub MakeExampleDatabase(DBInfo As FENSALIXDatabaseConnectInfo, Issues As FENSALIXBrokenRulesList)
        CCCSQLUpgradeLibrary.DropDatabaseIfExists(DBInfo, Nothing, Issues)
        CCCSQLUpgradeLibrary.EnsureDatabaseExists(DBInfo, Issues)
        For i As Integer = 0 To DatabaseCommands.Areas.GetLength(0) - 1
            DatabaseCommands.Upgrade(DBInfo, DatabaseCommands.Areas(i, 0), Path.Combine(AppDomain.CurrentDomain.BaseDirectory, DatabaseCommands.Areas(i, 1)), Issues)
        Next
    End Sub

    Private Function History() As DataTable
        Return CCCSQLUpgradeLibrary.ExecSQLDataTableCore("SELECT FileName, DatabaseAreaLogicalName, ErrorText FROM _CCC_DatabaseUpgrade_History", Db.DBInfo, "", Nothing)
    End Function

    ''' <summary>
    ''' The scripts make the database from nothing, and a data view of a core data source, whose definition is read
    ''' from it, loads through the table adapter: the columns the database defines for _CCC_DataView are the typed
    ''' table's, in order.
    ''' </summary>
    <Fact>
    Public Sub UpgradeScripts_MakeAFreshDatabase_ThroughWhichADataViewLoads()
        Assert.True(Db.Issues.IsAllValid, Db.Issues.GetBrokenRulesText())
        Assert.True(Db.Version.MajorVersion = 1 AndAlso Db.Version.Build >= 1, Db.Version.ToString())

        Dim Columns As CCCDataTable = FENSALIXDataTableFactory.CreateDataTable(CCCMetaData.GetDataSource(CCCMetaData.FindDataSourceID("_CCC_DataSource_Column").Value))
        Dim View As FENSALIXDataViewDataSet = FENSALIXDataViewDataSet.CreateDataView(Columns)
        View.Columns.AddAllColumns()
        Dim DataViewTable As CCCDataTable = FENSALIXObjectFactory.CreateObject(Of FENSALIX_DataViewDataTable)()
        View.Filters.AddRow(LogicAndOr.And, Columns.Columns("DataSourceID"), FilterOperator.OperatorEquals, DataViewTable.DataSourceID)
        View.SortOrders.SetColumnSortOrder(SortDirection.Ascending, Columns.Columns("DefaultFieldOrder"))
        Columns.TableAdapter.Load(Columns, View)

        Assert.Equal(DataViewTable.Columns.Cast(Of DataColumn).Select(Function(c) c.ColumnName).ToArray(),
                     Columns.Rows.Cast(Of DataRow).Select(Function(r) CStr(r("DataSourceColumnName"))).ToArray())
    End Sub

    ''' <summary>
    ''' A data source's list of saved views with its system view added loads: the query for a default view among them,
    ''' written for SQL Server with table hints, runs on MariaDB.
    ''' </summary>
    <Fact>
    Public Sub ViewList_WithItsSystemView_Loads()
        Dim Views As FENSALIX_DataViewDataTable = FENSALIXObjectFactory.CreateObject(Of FENSALIX_DataViewDataTable)()
        Views.AddSystemViewToList = True
        Dim Selection As FENSALIXDataViewDataSet = FENSALIXDataViewDataSet.CreateDataView(Views)
        Selection.Columns.AddAllColumns(False, False)
        Selection.Filters.AddRow(LogicAndOr.And, Views.Columns("DataSourceID"), FilterOperator.OperatorEquals, FENSALIXObjectFactory.CreateObject(Of FENSALIX_DataViewDataTable)().DataSourceID)

        Views.TableAdapter.Load(Views, Selection)

        Assert.True(Views.Rows.Cast(Of FENSALIX_DataViewRow).Single().IsDefaultView.GetValueOrDefault())
    End Sub

    ''' <summary>A second run over an upgraded database finds nothing to do: no script runs again, the version stays.</summary>
    <Fact>
    Public Sub SecondRun_DoesNothing()
        Dim Before As Integer = History().Rows.Count
        Dim Issues As New FENSALIXBrokenRulesList

        Dim Version As FENSALIXVersion = DatabaseCommands.Upgrade(Db.DBInfo, "CCCFramework", ScriptsFolder, Issues)

        Assert.True(Issues.IsAllValid, Issues.GetBrokenRulesText())
        Assert.Equal(Db.Version.ToString(), Version.ToString())
        Assert.Equal(Before, History().Rows.Count)
    End Sub

    ''' <summary>
    ''' A failing statement stops neither the run nor the script's other statements: it comes back as an issue naming
    ''' the script, the script's history row keeps the error, and the area's version moves on.
    ''' </summary>
    <Fact>
    Public Sub FailingStatement_IsReportedWithItsScript_AndKeptInTheHistory()
        Dim Folder As String = Path.Combine(Path.GetTempPath(), "vallador_test_scripts_" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(Path.Combine(Folder, "Upgrade", "1.0"))
        File.WriteAllText(Path.Combine(Folder, "Upgrade", "1.0", "001 Broken.mysql"),
                          "SELECT * FROM NoSuchTable" & vbCrLf & "$$" & vbCrLf & "CREATE TABLE AfterTheError (ID int)" & vbCrLf)
        Dim Issues As New FENSALIXBrokenRulesList
        Dim Version As FENSALIXVersion
        Try
            Version = DatabaseCommands.Upgrade(Db.DBInfo, "BrokenArea", Folder, Issues)
        Finally
            Directory.Delete(Folder, True)
        End Try

        Assert.Contains("NoSuchTable", Issues.GetBrokenRulesText())
        Assert.Contains("001 Broken.mysql", Issues.GetBrokenRulesText())
        Assert.True(CCCSQLUpgradeLibrary.CanUseDataTableName(Db.DBInfo, "AfterTheError", False))
        Dim Row As DataRow = History().Select("DatabaseAreaLogicalName = 'BrokenArea'").Single()
        Assert.Equal("001 Broken.mysql", CStr(Row("FileName")))
        Assert.Contains("NoSuchTable", CStr(Row("ErrorText")))
        Assert.Equal("1.0.1.0", Version.ToString())
    End Sub

    ''' <summary>Data cached on disk for a command whose text spans lines is read back for that command.</summary>
    <Fact>
    Public Sub DiskCache_CommandTextOverSeveralLines_IsReadBack()
        Dim Store As New FENSALIXDataCachePermanentStorage()
        Dim Key As String = "vallador_test_cache_" & Guid.NewGuid().ToString("N")
        Dim CommandText As String = "SELECT Name" & vbCrLf & "FROM Contacts"
        Store.EnsureItemIsStored(New CCCCacheItem("Ada" & vbLf & "Tim", Key, "Contacts", CommandText, CacheLevel.Always))
        Try
            Dim Item As CCCCacheItem = Store.RetrieveData(Key, "Contacts", CommandText)
            Assert.Equal("Ada" & vbLf & "Tim", Item?.Data)
        Finally
            Store.RemoveDataForDataSource(Key, "Contacts")
        End Try
    End Sub

    ''' <summary>A decimal above a million with three places, and a double beyond any decimal, cast for MySQL read back as they were.</summary>
    <Fact>
    Public Sub MySQLCast_OfADecimalOrADouble_KeepsItsValue()
        Dim Formatter As New CCCSQLLanguageFormatterMySQL()
        Dim Row As DataRow = CCCSQLUpgradeLibrary.ExecSQLDataTableCore("SELECT " & Formatter.AddCastExpression("1234567.891", GetType(Decimal)) & " AS D, " &
                                                                       Formatter.AddCastExpression("1.5E+300", GetType(Double)) & " AS F", Db.DBInfo, "", Nothing).Rows(0)

        Assert.Equal(1234567.891D, CDec(Row("D")))
        Assert.Equal(1.5E+300, CDbl(Row("F")))
    End Sub

    ''' <summary>A version row's major and minor are compared with a script's version as numbers: 10.0 and 9.10 are above 9.2.</summary>
    <Fact>
    Public Sub VersionRow_ComparesWithAScriptsVersionAsNumbers()
        Dim Row As CCC_VersionRow = FENSALIXObjectFactory.CreateObject(Of FENSALIX_VersionDataTable)().NewRow()
        Row.MajorVersion = 9
        Row.MinorVersion = 2

        Assert.True(Row.IsMainVersionSameOrGreater("10.0"))
        Assert.True(Row.IsMainVersionSameOrGreater("9.10"))
        Assert.False(Row.IsMainVersionSameOrGreater("9.1"))
    End Sub

End Class
