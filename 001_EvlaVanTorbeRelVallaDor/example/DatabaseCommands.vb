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

    ''' <summary>
    ''' view DATASOURCE [FILTER] [SORT]: FILTER is "COLUMN OP VALUE" (OP one of = <> < > <= >= ~, ~ for like),
    ''' SORT is "COLUMN [DESC]"; the rows are printed one a line, the view's columns tab-separated.
    ''' </summary>
    Public Function View(args As String()) As Integer
        If args.Length = 0 Then
            Console.WriteLine("usage: VallaDorExample view DATASOURCE [FILTER] [SORT]")
            Return 2
        End If
        Dim table As CCCDataTable = LoadView(args(0), If(args.Length > 1, args(1), ""), If(args.Length > 2, args(2), ""))
        Dim cols As List(Of DataColumn) = table.Columns.Cast(Of DataColumn)().Where(Function(c) Not c.ColumnName.StartsWith("_")).ToList()
        Console.WriteLine(String.Join(vbTab, cols.Select(Function(c) c.ColumnName)))
        For Each row As DataRow In table.Rows
            Console.WriteLine(String.Join(vbTab, cols.Select(Function(c) Convert.ToString(row(c)))))
        Next
        Console.WriteLine("{0} row(s) of {1}", table.Rows.Count, args(0))
        Return 0
    End Function

    ''' <summary>The data source's definition from the database, and its rows through the table adapter.</summary>
    Public Function LoadView(DataSourceName As String, Filter As String, Sort As String, Optional ByRef LoadedView As FENSALIXDataViewDataSet = Nothing) As CCCDataTable
        Dim id As Guid? = CCCMetaData.FindDataSourceID(DataSourceName)
        If id Is Nothing Then Throw New ArgumentException("No data source named " & DataSourceName)
        Dim table As CCCDataTable = FENSALIXDataTableFactory.CreateDataTable(CCCMetaData.GetDataSource(id.Value))
        Dim view As FENSALIXDataViewDataSet = FENSALIXDataViewDataSet.CreateDataView(table)
        view.Columns.AddAllColumns()
        If Filter <> "" Then AddFilter(view, Filter)
        If Sort <> "" Then
            Dim parts As String() = Sort.Split({" "c}, StringSplitOptions.RemoveEmptyEntries)
            Dim descending As Boolean = parts.Length > 1 AndAlso parts(1).Equals("DESC", StringComparison.OrdinalIgnoreCase)
            view.SortOrders.SetColumnSortOrder(If(descending, SortDirection.Descending, SortDirection.Ascending), table.Columns(parts(0)))
        End If
        table.TableAdapter.Load(table, view)
        LoadedView = view
        Return table
    End Function

    ''' <summary>FILTER (COLUMN OP VALUE, OP one of = &lt;&gt; &lt; &gt; &lt;= &gt;= ~) added to a view's filters.</summary>
    Public Sub AddFilter(View As FENSALIXDataViewDataSet, Filter As String)
        Dim m = Text.RegularExpressions.Regex.Match(Filter, "^\s*(\w+)\s*(<=|>=|<>|=|<|>|~)\s*(.*)$")
        If Not m.Success Then Throw New ArgumentException("FILTER is COLUMN OP VALUE: " & Filter)
        Dim ops As New Dictionary(Of String, FilterOperator) From {{"=", FilterOperator.OperatorEquals}, {"<>", FilterOperator.OperatorNotEquals},
            {"<", FilterOperator.OperatorLessThan}, {">", FilterOperator.OperatorGreaterThan}, {"<=", FilterOperator.OperatorLessThanOrEquals},
            {">=", FilterOperator.OperatorGreaterThanOrEquals}, {"~", FilterOperator.OperatorLike}}
        View.Filters.AddRow(LogicAndOr.And, m.Groups(1).Value, ops(m.Groups(2).Value), m.Groups(3).Value, View.IsUserEditableDefaultValue)
    End Sub

End Module
