Imports System.IO

''' <summary>
''' The VallaDor example's adduser, login, save and audit commands on their own database
''' (vallador_test_users_<process id>, dropped at the end), made fresh by the framework's upgrade
''' scripts and the example's.
''' </summary>
Public Class LoginSaveTests
    Implements IClassFixture(Of LoginSaveTests.FreshDatabase)

    ' The process's id in the name keeps runs from other worktrees of this machine apart.
    Private Shared ReadOnly Database As String = "vallador_test_users_" & Process.GetCurrentProcess().Id

    ''' <summary>
    ''' The class's database, made once from nothing by the framework's upgrade scripts and the
    ''' example's; none is left registered for the classes that run after it.
    ''' </summary>
    Public Class FreshDatabase
        Implements IDisposable

        Public Sub New()
            Dim Issues As New FENSALIXBrokenRulesList
            Dim DBInfo As FENSALIXDatabaseConnectInfo = DatabaseTests.Connect(Database)
            DatabaseTests.MakeExampleDatabase(DBInfo, Issues)
            Assert.True(Issues.IsAllValid, Issues.GetBrokenRulesText())
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
            CCCSQLUpgradeLibrary.DropDatabaseIfExists(DatabaseTests.Connect(Database), Nothing, New FENSALIXBrokenRulesList)
            FENSALIXDatabaseConnectInfoList.Clear()
        End Sub
    End Class

    Public Sub New()
        DatabaseTests.Connect(Database)
    End Sub

    Private Shared Function Query(SQL As String) As DataTable
        Return CCCSQLUpgradeLibrary.ExecSQLDataTableCore(SQL, ExampleHost.DBInfo, "", Nothing)
    End Function

    ''' <summary>What a command printed, and its exit code.</summary>
    Private Shared Function Run(Command As Func(Of Integer), ByRef Code As Integer) As String
        Dim Before As TextWriter = Console.Out
        Dim Output As New StringWriter
        Console.SetOut(Output)
        Try
            Code = Command()
        Finally
            Console.SetOut(Before)
        End Try
        Return Output.ToString()
    End Function

    Private Shared Function Save(ParamArray Lines() As String) As String
        Dim FilePath As String = Path.GetTempFileName()
        File.WriteAllLines(FilePath, Lines)
        Dim Code As Integer
        Dim Output As String = Run(Function() SaveCommands.Save("Contacts", FilePath), Code)
        Return Code & ": " & Output
    End Function

    <Fact>
    Public Sub AddedUser_LogsIn_AndAWrongPasswordIsRefused()
        Dim Code As Integer
        Run(Function() UserCommands.AddUser("ann", "Ann#2026"), Code)
        Assert.Equal(0, Code)
        Dim Stored As String = CStr(Query("SELECT Password FROM _CCC_SystemUser WHERE UserName = 'ann'").Rows(0)(0))
        Assert.DoesNotContain("Ann#2026", Stored)

        Assert.Contains("Logged in as 'ann'", Run(Function() UserCommands.Login("ann", "Ann#2026"), Code))
        Assert.Equal(0, Code)
        Assert.Contains("The user name or password is invalid.", Run(Function() UserCommands.Login("ann", "ann#2026"), Code))
        Assert.Equal(1, Code)

        ' Both attempts are in the login audit, the refusal with its reason.
        Dim Audit As DataTable = Query("SELECT IsSuccess, ErrorMessage FROM _CCC_LoginAudit WHERE UserName = 'ann' ORDER BY DateTime")
        Assert.Equal(2, Audit.Rows.Count)
        Assert.True(CBool(Audit.Rows(0)("IsSuccess")))
        Assert.False(CBool(Audit.Rows(1)("IsSuccess")))
        Assert.Contains("The user name or password is invalid.", CStr(Audit.Rows(1)("ErrorMessage")))
    End Sub

    <Fact>
    Public Sub Save_InsertsUpdatesAndDeletes_AndWritesTheAuditTrail()
        Assert.StartsWith("0: Saved Contacts: 1 inserted, 1 updated, 1 deleted",
                          Save("insert | FirstName=Edsger | LastName=Dijkstra | City=Amsterdam",
                               "update | LastName=Lovelace | Email=ada@analytical.example.org",
                               "delete | LastName=Turing"))
        Dim Inserted As Integer = CInt(Query("SELECT ContactID FROM Contacts WHERE LastName = 'Dijkstra'").Rows(0)(0))
        Assert.Equal("ada@analytical.example.org", CStr(Query("SELECT Email FROM Contacts WHERE LastName = 'Lovelace'").Rows(0)(0)))
        Assert.Equal(0, Query("SELECT * FROM Contacts WHERE LastName = 'Turing'").Rows.Count)

        Dim Output As String = Run(Function() SaveCommands.Audit(), 0)
        Assert.Contains("Email: Changed from 'ada@example.org' to 'ada@analytical.example.org'", Output)
        ' The inserted row's audit names the key the database gave it, not the table's placeholder.
        Dim Trail As DataTable = Query("SELECT ChangeType, WhereClause FROM _CCC_AuditTrail WHERE TableName = 'Contacts' ORDER BY AuditTrailID")
        Assert.Equal(3, Trail.Rows.Count)
        Assert.Contains(Trail.Rows.Cast(Of DataRow)(), Function(r) CInt(r(0)) = AuditTrailChangeType.Insert AndAlso CStr(r(1)).EndsWith(" = " & Inserted))
        Assert.Contains(Trail.Rows.Cast(Of DataRow)(), Function(r) CInt(r(0)) = AuditTrailChangeType.Update)
        Assert.Contains(Trail.Rows.Cast(Of DataRow)(), Function(r) CInt(r(0)) = AuditTrailChangeType.Delete)
    End Sub

    ''' <summary>
    ''' A database connection saved with its password, which the save encrypts, is deleted by a later save.
    ''' </summary>
    <Fact>
    Public Sub Save_DeletesADatabaseConnectionSavedWithItsPassword()
        Dim FilePath As String = Path.GetTempFileName()
        Dim Code As Integer
        File.WriteAllLines(FilePath, {"insert | DatabaseName=archive | ServerName=localhost | LoginName=archiver | Password=Arch#2026 | UseTrustedConnection=False"})
        Assert.StartsWith("Saved _CCC_Database: 1 inserted", Run(Function() SaveCommands.Save("_CCC_Database", FilePath), Code))
        Assert.True(CBool(Query("SELECT IsPasswordEncrypted FROM _CCC_Database WHERE DatabaseName = 'archive'").Rows(0)(0)))

        File.WriteAllLines(FilePath, {"delete | DatabaseName=archive"})
        Assert.StartsWith("Saved _CCC_Database: 0 inserted, 0 updated, 1 deleted", Run(Function() SaveCommands.Save("_CCC_Database", FilePath), Code))
        Assert.Equal(0, Query("SELECT * FROM _CCC_Database WHERE DatabaseName = 'archive'").Rows.Count)
    End Sub

    <Fact>
    Public Sub WrongPasswordsInARow_LockTheAccount()
        Dim Code As Integer
        Run(Function() UserCommands.AddUser("bea", "Bea#2026"), Code)
        ' The settings allow three; the fourth wrong password in a row locks the account.
        For i As Integer = 1 To 4
            Run(Function() UserCommands.Login("bea", "wrong"), Code)
        Next
        Dim Output As String = Run(Function() UserCommands.Login("bea", "Bea#2026"), Code)
        Assert.Equal(1, Code)
        Assert.Contains("'bea' is currently locked out", Output)
        Dim Row As DataRow = Query("SELECT FailedLoginAttempts, IsLockedOut, Password FROM _CCC_SystemUser WHERE UserName = 'bea'").Rows(0)
        Assert.Equal(4, CInt(Row(0)))
        Assert.True(CBool(Row(1)))
        ' Saving the counter leaves the password, which that save does not load, as it was.
        Assert.True(CCCAuthenticationLibrary.DoesSpecifiedPasswordMatchEncryptedPassword("Bea#2026", CStr(Row(2))))
    End Sub

    <Fact>
    Public Sub RowsBreakingARule_AreRefused_AndNoneIsSaved()
        Dim Output As String = Save("insert | FirstName=Kurt | LastName=Goedel", "insert | FirstName=Nobody")
        Assert.StartsWith("1: Save refused: The requested changes could not be made", Output)
        Assert.Contains("'LastName' cannot be blank.", Output)
        Assert.Equal(0, Query("SELECT * FROM Contacts WHERE FirstName IN ('Kurt', 'Nobody')").Rows.Count)
        Assert.Equal(0, Query("SELECT * FROM _CCC_AuditTrail WHERE RowDescription LIKE '%Goedel%' OR ChangeInfo LIKE '%Goedel%'").Rows.Count)
        ' The example's own rule, read from the database (_CCC_DataValidationRulesGet): an email address holds an @.
        Output = Save("insert | FirstName=Kurt | LastName=Goedel | Email=kurt.example.org")
        Assert.StartsWith("1: Save refused:", Output)
        Assert.Contains("An email address must hold an @", Output)
    End Sub

    <Fact>
    Public Sub TheSystemUsersName_IsRefused()
        Dim Code As Integer
        Dim ex As FENSALIXDataValidationException = Assert.Throws(Of FENSALIXDataValidationException)(Sub() Run(Function() UserCommands.AddUser("[SystemUser]", "Sys#2026"), Code))
        Assert.Contains("The username '[SystemUser]' is reserved", ex.Message)
        Assert.Equal(0, Query("SELECT * FROM _CCC_SystemUser WHERE UserName = '[SystemUser]'").Rows.Count)
    End Sub

    ''' <summary>
    ''' A user's permissions are the actions granted to its groups, and to the groups those are in: here
    ''' All Users (every saved user is put in it) and Editors, which holds Clerks.
    ''' </summary>
    <Fact>
    Public Sub Permissions_AreThoseOfTheUsersGroups()
        Run(Function() UserCommands.AddUser("dora", "Dora#2026"), 0)
        Query("INSERT INTO _CCC_Permission_ObjectAction (PermissionObjectActionID, ObjectName, ActionName, ObjectType) VALUES " &
              "('a0000000-0000-0000-0000-000000000001', 'Contacts', 'Edit', 'DataSource'), ('a0000000-0000-0000-0000-000000000002', 'Contacts', 'Delete', 'DataSource')")
        Query("INSERT INTO _CCC_Permission_GroupObjectAction (PermissionGroupObjectActionID, PermissionGroupID, PermissionObjectActionID) " &
              "SELECT UUID(), PermissionGroupID, 'a0000000-0000-0000-0000-000000000001' FROM _CCC_Permission_Group WHERE GroupName = 'All Users'")
        Assert.True(CCCPermissionsLibrary.DoesUserHavePermission("dora", "Contacts", "Edit", PermissionObjectType.DataSource))
        Assert.False(CCCPermissionsLibrary.DoesUserHavePermission("dora", "Contacts", "Delete", PermissionObjectType.DataSource))
        ' An action no object has is allowed, unless the caller requires it to exist.
        Assert.True(CCCPermissionsLibrary.DoesUserHavePermission("dora", "Contacts", "Add", PermissionObjectType.DataSource))
        Assert.False(CCCPermissionsLibrary.DoesUserHavePermission("dora", "Contacts", "Add", PermissionObjectType.DataSource, True))

        Query("INSERT INTO _CCC_Permission_Group (PermissionGroupID, GroupName, IsFixed) VALUES ('b0000000-0000-0000-0000-000000000001', 'Editors', 0), ('b0000000-0000-0000-0000-000000000002', 'Clerks', 0)")
        Query("INSERT INTO _CCC_Permission_GroupGroup (PermissionGroupGroupID, ParentPermissionGroupID, ChildPermissionGroupID) VALUES (UUID(), 'b0000000-0000-0000-0000-000000000001', 'b0000000-0000-0000-0000-000000000002')")
        Query("INSERT INTO _CCC_Permission_GroupUser (PermissionGroupUserID, PermissionGroupID, SystemUserID) SELECT UUID(), 'b0000000-0000-0000-0000-000000000002', SystemUserID FROM _CCC_SystemUser WHERE UserName = 'dora'")
        Query("INSERT INTO _CCC_Permission_GroupObjectAction (PermissionGroupObjectActionID, PermissionGroupID, PermissionObjectActionID) VALUES (UUID(), 'b0000000-0000-0000-0000-000000000001', 'a0000000-0000-0000-0000-000000000002')")
        CCCPermissionsLibrary.ResetPermissionCache()
        Assert.True(CCCPermissionsLibrary.DoesUserHavePermission("dora", "Contacts", "Delete", PermissionObjectType.DataSource))
    End Sub

    ''' <summary>
    ''' A setting of the encrypted type, changed through the settings table, reads back as its new value and is kept
    ''' encrypted, not as plain text.
    ''' </summary>
    <Fact>
    Public Sub EncryptedSetting_Changed_ReadsBackItsNewValue_AndIsNotStoredAsPlainText()
        Query("INSERT INTO _CCC_SystemSettings (SystemSettingID, Code, Description, Value, CanBeBlank, IsCAF, IsInUse, UserCanChange, SystemSettingAreaID, SystemSettingTypeID) VALUES " &
              "('c0000000-0000-0000-0000-000000000001', 'TestSecret', 'A secret', NULL, 1, 0, 1, 1, 'eb932819-c8e2-4341-aa9d-9bf8e8fd000f', '4a6b6344-fd78-4809-b391-d413fb08dd46')")
        FENSALIX_SystemSettingsDataTable.UpdateSetting("TestSecret", "Open Sesame")
        Assert.Equal("Open Sesame", FENSALIX_SystemSettingsDataTable.GetSystemSetting("TestSecret"))
        Dim Row As DataRow = Query("SELECT Value, EncryptedSetting FROM _CCC_SystemSettings WHERE Code = 'TestSecret'").Rows(0)
        Assert.True(IsDBNull(Row(0)))
        Assert.False(IsDBNull(Row(1)))
    End Sub

    ''' <summary>
    ''' A table saved on another user's behalf (its ForSavingDataUserName set, as a service saving for a user does): the
    ''' audit trail names that user.
    ''' </summary>
    <Fact>
    Public Sub Save_ForAnotherUser_NamesThatUserInTheAuditTrail()
        UserCommands.LoadSystemSettings()
        Dim Contacts As CCCDataTable = LoadContacts(Nothing)
        Contacts.ForSavingDataUserName = "carol"
        Contacts.Rows(0)("City") = "Ripon"
        Try
            Contacts.TableAdapter.Save(Contacts)
            Assert.Equal("carol", CStr(Query("SELECT ModifiedBy FROM _CCC_AuditTrail WHERE TableName = 'Contacts' AND ChangeInfo LIKE '%Ripon%'").Rows(0)(0)))
        Finally
            ' The other tests count the audit trail's Contacts rows.
            Query("DELETE FROM _CCC_AuditTrail WHERE TableName = 'Contacts' AND ChangeInfo LIKE '%Ripon%'")
        End Try
    End Sub

    ''' A password an older store kept as plain text, with a letter beyond ASCII, logs in with itself, and a
    ''' password differing only in that letter is refused.
    ''' </summary>
    <Fact>
    Public Sub PlainTextPassword_LogsInOnlyWithItsOwnLetters()
        Dim Code As Integer
        Run(Function() UserCommands.AddUser("elle", "Elle#2026"), Code)
        Dim Password As String = "Cr" & ChrW(&HE8) & "me#2026"
        Query("UPDATE _CCC_SystemUser SET Password = '" & Password & "' WHERE UserName = 'elle'")

        Assert.Contains("The user name or password is invalid.", Run(Function() UserCommands.Login("elle", "Cr" & ChrW(&HEA) & "me#2026"), Code))
        Assert.Contains("Logged in as 'elle'", Run(Function() UserCommands.Login("elle", Password), Code))
        Assert.Equal(0, Code)
    End Sub

    ''' <summary>
    ''' An import previewed with a line that has only a warning (its city cut to the column's length) and one in error (no
    ''' last name), then saved: the warning line is saved and not reported as not imported; only the error line is.
    ''' </summary>
    <Fact>
    Public Sub ImportSavedAfterPreview_ReportsOnlyTheErrorLinesAsNotImported()
        Dim FilePath As String = Path.GetTempFileName()
        File.WriteAllLines(FilePath, {"FirstName,LastName,Email,City", "Charles,Babbage,charles@example.org," & New String("x"c, 60), "Nobody,,nobody@example.org,Paris"})
        UserCommands.LoadSystemSettings()
        Dim Controller As CCCTextFileImportController = ReportCommands.RunImport("Contacts", FilePath)
        Try
            Controller.PerformImporting()

            Assert.Equal(1, Query("SELECT * FROM Contacts WHERE LastName = 'Babbage'").Rows.Count)
            Assert.Contains("WARNING: 1 rows have not been imported", Controller.ImportErrorsSummary.GetBrokenRulesText())
            Assert.DoesNotContain("not imported", Controller.ImportErrorsIndividualLines.Values.Single(Function(l) l.LineNumber = 2).LineBrokenRules.GetBrokenRulesText())
        Finally
            ' The other tests count the contacts' audit trail.
            Query("DELETE FROM _CCC_AuditTrail WHERE TableName = 'Contacts' AND RowDescription IN (SELECT ContactID FROM Contacts WHERE LastName = 'Babbage')")
            Query("DELETE FROM Contacts WHERE LastName = 'Babbage'")
        End Try
    End Sub

    ''' <summary>The contacts as a data view of their columns loads them.</summary>
    Private Shared Function LoadContacts(ByRef View As FENSALIXDataViewDataSet) As CCCDataTable
        Dim Contacts As CCCDataTable = FENSALIXDataTableFactory.CreateDataTable(CCCMetaData.FindDataSource("Contacts"))
        View = FENSALIXDataViewDataSet.CreateDataView(Contacts)
        View.Columns.AddDBColumns(False, False)
        Contacts.TableAdapter.Load(Contacts, View)
        Return Contacts
    End Function

    ''' <summary>A conflict over two contacts that were both saved since: the audit records to overwrite are both rows'.</summary>
    <Fact>
    Public Sub DataConflict_OverTwoRows_FindsTheAuditRecordsOfBoth()
        UserCommands.LoadSystemSettings()
        Dim Contacts As CCCDataTable = LoadContacts(Nothing)
        Dim Cities = {Contacts.Rows(0)("City"), Contacts.Rows(1)("City")}
        Contacts.Rows(0)("City") = "Whitby"
        Contacts.Rows(1)("City") = "Whitby"
        Try
            Contacts.TableAdapter.Save(Contacts)
            Dim Conflict As New CCCDataConflictException({DirectCast(Contacts.Rows(0), FENSALIXDataRow), DirectCast(Contacts.Rows(1), FENSALIXDataRow)})
            Assert.Equal(2, Conflict.GetAuditRecordsToOverwrite().Rows.Cast(Of DataRow)().Select(Function(r) CStr(r("WhereClause"))).Distinct().Count())
        Finally
            Contacts.Rows(0)("City") = Cities(0)
            Contacts.Rows(1)("City") = Cities(1)
            Contacts.TableAdapter.Save(Contacts)
            ' The other tests count the audit trail's Contacts rows.
            Query("DELETE FROM _CCC_AuditTrail WHERE TableName = 'Contacts' AND ChangeInfo LIKE '%Whitby%'")
        End Try
    End Sub

    ''' <summary>
    ''' An update in memory by a SQL expression changes the contacts its filter matches and no other: nothing when it
    ''' matches none.
    ''' </summary>
    <Fact>
    Public Sub BulkUpdateInMemory_SQLExpression_ChangesOnlyTheFilteredRows()
        Dim View As FENSALIXDataViewDataSet = Nothing
        Dim Contacts As CCCDataTable = LoadContacts(View)
        Dim Action As FENSALIXActionDataUpdateDataSet = FENSALIXObjectFactory.CreateObject(Of FENSALIXActionDataUpdateDataSet)()
        Action.InitialiseDataAction(Contacts.DataSourceDefinition)
        Action.FENSALIX_ActionDataUpdateColumn.AddColumnUpdateRow(Contacts.FindColumn("City"), ColumnType.SQLOnlyExpressionColumn, "'Leeds'", False)
        Dim Update As CCCDataUpdateAction = FENSALIXObjectFactory.CreateObject(Of CCCDataUpdateAction)()
        Update.Initialise(Action, True, False)
        View.Filters.SetColumnFilter(Contacts.FindColumn("City"), "Nowhere")

        Update.ExecuteAction(Contacts, View)
        Assert.Equal(0, Update.NumberRowsLastUpdated)
        Assert.Null(Contacts.GetChanges())

        View.Filters.Clear()
        View.Filters.SetColumnFilter(Contacts.FindColumn("LastName"), "Lovelace")
        Update.ExecuteAction(Contacts, View)
        Assert.Equal("Lovelace", Contacts.GetChanges().Rows.Cast(Of DataRow)().Single()("LastName"))
    End Sub

End Class
