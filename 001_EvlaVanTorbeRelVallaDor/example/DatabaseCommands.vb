Imports System.IO

''' <summary>
''' setup: the database made or upgraded by the framework's own scripts, then the example's;
''' view: a data view of a data source defined in the database, loaded through its table adapter.
''' </summary>
Public Module DatabaseCommands

    ''' <summary>Upgrade areas: each one's version row and its scripts folder beside the program.</summary>
    Public ReadOnly Areas As String(,) = {{"CCCFramework", "Database"}, {"VallaDorExample", "ExampleDatabase"}}

    Public Function Setup() As Integer
        Dim issues As New FENSALIXBrokenRulesList
        CCCSQLUpgradeLibrary.EnsureDatabaseExists(DBInfo, issues)
        Dim ok As Boolean = issues.IsAllValid
        For i As Integer = 0 To Areas.GetLength(0) - 1
            If Not ok Then Exit For
            Dim before As String = CCCSQLUpgradeLibrary.GetDatabaseUpgradeVersion(DBInfo, Areas(i, 0)).ToString()
            Dim after As FENSALIXVersion = Upgrade(DBInfo, Areas(i, 0), Path.Combine(AppDomain.CurrentDomain.BaseDirectory, Areas(i, 1)), issues)
            Console.WriteLine("{0} on {1}: version {2}{3}", Areas(i, 0), DBInfo.PhysicalDatabaseName, after,
                              If(before = after.ToString(), " (nothing to do)", " (upgraded from " & before & ")"))
            ok = issues.IsAllValid
        Next
        If Not ok Then Console.WriteLine(issues.GetBrokenRulesText())
        Return If(ok, 0, 1)
    End Function

    ''' <summary>Runs the scripts of Folder/Upgrade newer than the area's version; returns the version reached.</summary>
    Public Function Upgrade(DBInfo As FENSALIXDatabaseConnectInfo, Area As String, Folder As String, issues As FENSALIXBrokenRulesList) As FENSALIXVersion
        Dim v As FENSALIXVersion = CCCSQLUpgradeLibrary.GetDatabaseUpgradeVersion(DBInfo, Area)
        CCCSQLUpgradeLibrary.ExecSQLFromFiles(Path.Combine(Folder, "Upgrade"), DBInfo, Nothing, issues, "*.mysql", True, v)
        Return CCCSQLUpgradeLibrary.GetDatabaseUpgradeVersion(DBInfo, Area)
    End Function

    Public Function View(args As String()) As Integer
        Console.WriteLine("view: not yet")
        Return 1
    End Function

End Module
