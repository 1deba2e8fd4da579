Imports System.IO
Imports System.Xml.Linq

''' <summary>
''' The example's report, import and export commands on a database of this class's own name (and the process's id), made from nothing by
''' the framework's upgrade scripts and the example's (its Contacts table), with the login .ci/run creates.
''' </summary>
Public Class ReportTests
    Implements IClassFixture(Of ReportTests.ExampleDatabase), IDisposable

    ''' <summary>The database, made once for the class; no database is left configured for the classes that run after it.</summary>
    Public Class ExampleDatabase
        Implements IDisposable

        Public ReadOnly Issues As New FENSALIXBrokenRulesList
        Private ReadOnly DBInfo As FENSALIXDatabaseConnectInfo

        Public Sub New()
            FENSALIXConfigLibrary.ReadConfigFromMyAppConfigFile()
            FENSALIXObjectFactory.InitialiseForAssembly(GetType(CCCDataTable).Assembly, AssemblyType.Common)
            ' As the example's host starts: the program runs as its user.
            AppDomain.CurrentDomain.SetPrincipalPolicy(Security.Principal.PrincipalPolicy.WindowsPrincipal)
            ' The process's id in the name keeps runs from other worktrees of this machine apart.
            DBInfo = New FENSALIXDatabaseConnectInfo("VallaDor", "localhost", "vallador_test_report_" & Diagnostics.Process.GetCurrentProcess().Id, False, "vallador", FENSALIXLoginEncryptionLibrary.PerformEncrypt("vallador"))
            DBInfo.ProviderName = "MySql.Data.MySqlClient"
            FENSALIXDatabaseConnectInfoList.Clear()
            FENSALIXDatabaseConnectInfoList.AddIfNotExists(DBInfo)
            DatabaseTests.MakeExampleDatabase(DBInfo, Issues)
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
            CCCSQLUpgradeLibrary.DropDatabaseIfExists(DBInfo, Nothing, New FENSALIXBrokenRulesList)
            FENSALIXDatabaseConnectInfoList.Clear()
        End Sub
    End Class

    Private ReadOnly Db As ExampleDatabase
    Private ReadOnly Folder As String = Path.Combine(Path.GetTempPath(), "vallador_test_report_" & Guid.NewGuid().ToString("N"))

    Public Sub New(Db As ExampleDatabase)
        Me.Db = Db
        Directory.CreateDirectory(Folder)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Directory.Delete(Folder, True)
    End Sub

    ''' <summary>Runs a command of the example on the test database; returns its exit code and what it printed.</summary>
    Private Function Run(Command As Func(Of String(), Integer), ParamArray args As String()) As Tuple(Of Integer, String)
        Assert.True(Db.Issues.IsAllValid, Db.Issues.GetBrokenRulesText())
        Dim Printed As New StringWriter
        Dim Before As TextWriter = Console.Out
        Console.SetOut(Printed)
        Try
            Return Tuple.Create(Command(args), Printed.ToString())
        Finally
            Console.SetOut(Before)
        End Try
    End Function

    Private Function Contacts(Optional Filter As String = "") As CCCDataTable
        Return DatabaseCommands.LoadView("Contacts", Filter, "")
    End Function

    Private Function ImportLogRows() As DataTable
        Return CCCSQLUpgradeLibrary.ExecSQLDataTableCore("SELECT ImportedBy, OriginalSource FROM _CCC_FileImportLog", ExampleHost.DBInfo, "", Nothing)
    End Function

    Private Function WriteFile(Name As String, ParamArray Lines As String()) As String
        Dim FileName As String = Path.Combine(Folder, Name)
        File.WriteAllText(FileName, String.Join(vbLf, Lines) & vbLf)
        Return FileName
    End Function

    ''' <summary>
    ''' The first report of a data source is saved and loaded back by name, the next is only loaded; the RDL holds a
    ''' table of the data source's columns and a data set with a field for each, and the rows read follow the filter.
    ''' </summary>
    <Fact>
    Public Sub Report_IsSavedAndLoadedByName_AndItsRDLHoldsTheColumnsAndDataSet()
        Dim First = Run(AddressOf ReportCommands.Report, "Contacts", Path.Combine(Folder, "all.rdl"))
        Dim Second = Run(AddressOf ReportCommands.Report, "Contacts", Path.Combine(Folder, "london.rdl"), "City = London")

        Assert.Equal(0, First.Item1)
        Assert.Contains("saved report definition 'Contacts report'", First.Item2)
        Assert.DoesNotContain("saved", Second.Item2)
        Assert.Contains("loaded report definition 'Contacts report' by name (15 columns)", Second.Item2)
        Assert.Contains(Contacts().Rows.Count & " rows of data", First.Item2)
        Assert.Contains(Contacts("City = London").Rows.Count & " rows of data", Second.Item2)

        Dim Rdl As XDocument = XDocument.Load(Path.Combine(Folder, "london.rdl"))
        Dim ns As XNamespace = Rdl.Root.Name.Namespace
        Assert.Equal({"ContactID", "FirstName", "LastName", "Email", "Phone", "City", "AlertNotes", "AllNotes", "CountOfAlertNotes", "CountOfCompleteNotes",
                      "CountOfConfidentialNotes", "CountOfNotes", "CountOfToDoNotes", "RecordCount", "TableSinglePKValue"}, Rdl.Descendants(ns + "Field").Select(Function(f) f.Attribute("Name").Value).ToArray())
        Assert.Equal("DataSet1", Rdl.Descendants(ns + "DataSet").Single().Attribute("Name").Value)
        Assert.Equal(6, Rdl.Descendants(ns + "Tablix").Single().Descendants(ns + "TablixColumn").Count())
        Assert.Contains("=Fields!City.Value", Rdl.Descendants(ns + "Value").Select(Function(v) v.Value))
    End Sub

    ''' <summary>
    ''' The notes columns the metadata adds are worked out by the SQL (the shipped view _CCC_vNoteInfo): a contact with two
    ''' notes, one an alert, has Count Of Notes 2 and Count Of Alert Notes 1, one with none 0, and each row's Record Count is
    ''' 1, in the exported file and in the report's rows.
    ''' </summary>
    <Fact>
    Public Sub NotesAndRecordCountColumns_HoldTheirValues_InExportAndReport()
        Dim Alan As FENSALIXDataRow = Contacts("LastName = Turing").Rows.Cast(Of FENSALIXDataRow).Single()
        FENSALIX_NoteDataTable.AddNewNote("Call back on Monday", False, False, Alan, Nothing, Nothing, False, Nothing, False, Nothing, Nothing)
        FENSALIX_NoteDataTable.AddNewNote("Owes the club a book", True, False, Alan, Nothing, Nothing, False, Nothing, False, Nothing, Nothing)

        Assert.Equal(0, Run(AddressOf ReportCommands.Export, "Contacts", Path.Combine(Folder, "notes.csv")).Item1)
        Dim Csv As New List(Of String())
        Using Parser As New Microsoft.VisualBasic.FileIO.TextFieldParser(Path.Combine(Folder, "notes.csv")) With {.HasFieldsEnclosedInQuotes = True}
            Parser.SetDelimiters(",")
            While Not Parser.EndOfData
                Csv.Add(Parser.ReadFields())
            End While
        End Using
        Dim Values = Function(LastName As String) {"Count Of Notes", "Count Of Alert Notes", "Record Count"}.Select(Function(c) Csv.Single(Function(r) r(2) = LastName)(Array.IndexOf(Csv(0), c))).ToArray()
        Assert.Equal({"2", "1", "1"}, Values("Turing"))
        Assert.Equal({"0", "0", "1"}, Values("Hopper"))

        Dim Made As Boolean = CCCMetaData.FindReport("Contacts report") Is Nothing
        Dim Report As CCCReportDataSet = ReportCommands.GetOrCreateReport("Contacts")
        Try
            Dim Rows As DataTable = CCCbaseReportDataLoader.CreateReportLoader(Report, False).GetReportDataForChartAndPaper(Report, Report.CreateDefaultUserViewForReport(),
                Report.CreateDefaultUserViewForReportDataSource(), RDLDataRegion.AllDataRegion, False).PaperDataTable
            Dim Shown = Function(LastName As String) Rows.Rows.Cast(Of DataRow).Where(Function(r) CStr(r("LastName")) = LastName).Select(Function(r) {CInt(r("Count Of Notes")), CInt(r("Count Of Alert Notes"))}).Single()
            Assert.Equal({2, 1}, Shown("Turing"))
            Assert.Equal({0, 0}, Shown("Hopper"))
        Finally
            ' The report test sees the report made first.
            If Made Then CType(FENSALIXObjectFactory.CreateObject(Of FENSALIX_ReportDataTable)().TableAdapter, FENSALIX_ReportDataTableAdapter).DeleteReportData(Report.ReportRow.ReportID.Value, True, Nothing)
        End Try
    End Sub

    ''' <summary>A file's rows go into the data source's table through the framework's save (its audit trail too), and the import log names the file and the framework's current user.</summary>
    <Fact>
    Public Sub Import_SavesTheFilesRows_AndWritesTheImportLog()
        Dim FileName As String = WriteFile("new.csv", "FirstName,LastName,Email,City", "Edsger,Dijkstra,edsger@example.org,Austin", "Barbara,Liskov,barbara@example.org,Boston")

        Dim Result = Run(AddressOf ReportCommands.Import, "Contacts", FileName)

        Assert.Equal(0, Result.Item1)
        Assert.Contains("imported 2 rows", Result.Item2)
        Dim Imported As DataRow = Contacts("City = Austin").Rows.Cast(Of DataRow).Single()
        Assert.Equal("Dijkstra", CStr(Imported("LastName")))
        Dim Audit As DataTable = CCCSQLUpgradeLibrary.ExecSQLDataTableCore("SELECT RowDescription FROM _CCC_AuditTrail WHERE TableName = 'Contacts' AND ChangeType = 1", ExampleHost.DBInfo, "", Nothing)
        Assert.Contains(CStr(Imported("ContactID")), Audit.Rows.Cast(Of DataRow).Select(Function(r) CStr(r("RowDescription"))))
        Dim Log As DataRow = ImportLogRows().Rows.Cast(Of DataRow).Single(Function(r) CStr(r("OriginalSource")) = FileName)
        Assert.Equal(CCCAuthenticationLibrary.GetCurrentUserName(), CStr(Log("ImportedBy")))
    End Sub

    ''' <summary>A controller initialised for one file, then checked against a second (which initialises it again), imports the second file's rows.</summary>
    <Fact>
    Public Sub Import_ControllerCheckedAgainstASecondFile_ImportsIt()
        Dim First As String = WriteFile("first.csv", "FirstName,LastName,Email,City", "John,Backus,john@example.org,Ithaca")
        Dim Second As String = WriteFile("second.csv", "FirstName,LastName,Email,City", "Frances,Allen,frances@example.org,Peru")
        UserCommands.LoadSystemSettings()
        Dim Definition As FENSALIXFileImportDefinitionDataSet = ReportCommands.RunImport("Contacts", First).ImportDefinition
        Dim Controller As CCCTextFileImportController = FENSALIXObjectFactory.CreateObject(Of CCCTextFileImportController)()
        Controller.Initialise(First, Definition)

        Controller.GetIsMatchingImport(Second, Definition)
        Controller.PerformImporting()

        Assert.Equal(ImportStage.Completed, Controller.ImportStage)
        Assert.Equal("Allen", CStr(Contacts("City = Peru").Rows(0)("LastName")))
    End Sub

    ''' <summary>An import session's file name filter for a category that none of its definitions has leaves them in the session.</summary>
    <Fact>
    Public Sub ImportSession_FilterForACategory_KeepsTheSessionsDefinitions()
        Dim Definition As New FENSALIXFileImportDefinitionDataSet()
        Dim Row As CCC_FileImportDefinitionRow = Definition.ImportDefinition.NewRow
        Row.FileImportDefinitionName = "Contacts CSV"
        Row.FileNameFormat = "*.CSV"
        Definition.ImportDefinition.Rows.Add(Row)
        Dim Session As New FENSALIXImportSession()
        Session.AvailableImportDefinitions.Add(Definition)

        Assert.Equal("All files (*.*)|*.*", Session.GetFileNameFilter(New List(Of String) From {"Bank"}, Nothing, LogicAndOr.And))
        Assert.Contains("Contacts CSV (*.CSV)", Session.GetFileNameFilter())
    End Sub

    ''' <summary>A controller checked against a file that matches its definition, then against one a field short, refuses the second.</summary>
    <Fact>
    Public Sub Import_ControllerCheckedAgainstAFileAFieldShort_RefusesIt()
        Dim Header As String = WriteFile("header.csv", "FirstName,LastName,Email,City")
        Dim FieldShort As String = WriteFile("short.csv", "FirstName,LastName,Email", "Niklaus,Wirth,niklaus@example.org")
        UserCommands.LoadSystemSettings()
        Dim Definition As FENSALIXFileImportDefinitionDataSet = ReportCommands.RunImport("Contacts", Header).ImportDefinition
        Dim Controller As CCCTextFileImportController = FENSALIXObjectFactory.CreateObject(Of CCCTextFileImportController)()

        Assert.True(Controller.GetIsMatchingImport(Header, Definition).IsAllValid)
        Assert.Contains("does not have the correct number of fields", Controller.GetIsMatchingImport(FieldShort, Definition).GetBrokenRulesText())
    End Sub

    ''' <summary>A type filter that drops a definition matching before the one chosen as the default keeps that one the default.</summary>
    <Fact>
    Public Sub ImportSession_FilterDroppingAnEarlierMatch_KeepsTheDefault()
        Dim FileName As String = WriteFile("typed.csv", "FirstName,LastName,Email,City")
        UserCommands.LoadSystemSettings()
        Dim Other As FENSALIXFileImportDefinitionDataSet = ReportCommands.RunImport("Contacts", FileName).ImportDefinition
        Dim Chosen As FENSALIXFileImportDefinitionDataSet = ReportCommands.RunImport("Contacts", FileName).ImportDefinition
        Chosen.ImportDefinition(0).FirstLineFormat = "FirstName,*"
        Dim TypeRow As FENSALIX_FileImportTypeRow = Chosen.ImportType.NewRow()
        TypeRow.Name = "Contacts import"
        Chosen.ImportType.Rows.Add(TypeRow)
        Dim TypeID As Guid = Guid.NewGuid()
        CCCSQLUpgradeLibrary.ExecSQLDataTableCore("INSERT INTO _CCC_FileImportType (FileImportTypeID, Name) VALUES ('" & TypeID.ToString() & "', 'Contacts import')", ExampleHost.DBInfo, "", Nothing)
        Dim Session As New FENSALIXImportSession()
        Session.AvailableImportDefinitions.AddRange({Other, Chosen})

        Dim Matches = Session.GetSuggestionsForMatchingImportDefinition(FileName, Nothing, Nothing, New List(Of Guid) From {TypeID}, LogicAndOr.And)
        Assert.Same(Chosen, Matches(Matches.IndexOfDefaultImport.Value))
    End Sub

    ''' <summary>The display text of a value in a column with no lookup is the value itself.</summary>
    <Fact>
    Public Sub DisplayLookupList_ColumnWithoutALookup_IsTheValue()
        Dim Definition As CCCDataSourceDataSet = CCCMetaData.FindDataSource("Contacts")
        Assert.Equal("London", FENSALIXLookup.GetDisplayLookupList(Definition.Columns.FindByDataSourceColumnName("City"), "London", Definition))
    End Sub

    ''' <summary>A lookup whose value member is not a column of its table, keyed on one column, is not on its primary key.</summary>
    <Fact>
    Public Sub Lookup_ValueMemberNotInItsTable_IsNotOnItsPrimaryKey()
        Dim Table As CCCDataTable = Contacts()
        Assert.Equal(1, Table.PrimaryKey.Length)
        Assert.False(New FENSALIXLookup(Table, FENSALIXDataViewDataSet.CreateDataViewDefault(Table), "Surname").LookupIsOnSinglePrimaryKeyColumn)
    End Sub

    ''' <summary>The column formats a report column offers hold both d (short date) and D (long date).</summary>
    <Fact>
    Public Sub ColumnFormats_HoldFormatsDifferingOnlyInCase()
        Dim Formats = CCCMetaData.GetColumnFormats()
        Assert.Equal("Short date", Formats.FindByColumnFormatExpression("d").Description)
        Assert.Equal("Long date", Formats.FindByColumnFormatExpression("D").Description)
    End Sub

    ''' <summary>
    ''' A value the column refuses (text in the number column) is reported against its line as the controller words
    ''' it; the import stops before saving, so neither the file's good rows nor a log row are written.
    ''' </summary>
    <Fact>
    Public Sub Import_RefusedValue_IsReportedWithItsLine_AndNothingIsSaved()
        Dim FileName As String = WriteFile("bad.csv", "ContactID,FirstName,LastName,City", "101,Ken,Thompson,Murray Hill", "one,Dennis,Ritchie,Murray Hill")
        Dim Before As Integer = Contacts().Rows.Count

        Dim Result = Run(AddressOf ReportCommands.Import, "Contacts", FileName)

        Assert.Equal(1, Result.Item1)
        Assert.Contains("line 3: - Error encountered placing value 'one' into column Column 1 (ContactID)", Result.Item2)
        Assert.DoesNotContain("line 2", Result.Item2)
        Assert.Equal(Before, Contacts().Rows.Count)
        Assert.DoesNotContain(ImportLogRows().Rows.Cast(Of DataRow), Function(r) CStr(r("OriginalSource")) = FileName)
    End Sub

    ''' <summary>The filtered view is written delimited, as XML, fixed width (each field its column's width) and as an Excel workbook.</summary>
    <Fact>
    Public Sub Export_WritesTheViewDelimited_AsXML_FixedWidth_AndAsExcel()
        For Each Extension As String In {"csv", "xml", "txt", "xlsx"}
            Assert.Equal(0, Run(AddressOf ReportCommands.Export, "Contacts", Path.Combine(Folder, "london." & Extension), "City = London").Item1)
        Next

        Dim Csv As String() = File.ReadAllLines(Path.Combine(Folder, "london.csv"))
        Assert.StartsWith("""ContactID"",""FirstName"",""LastName""", Csv(0))
        Assert.Equal({"1,""Ada"",""Lovelace""", "4,""Tim"",""Berners-Lee"""}, Csv.Skip(1).Select(Function(l) String.Join(",", l.Split(","c).Take(3))).ToArray())

        Dim Xml As XDocument = XDocument.Load(Path.Combine(Folder, "london.xml"))
        Assert.Equal({"Lovelace", "Berners-Lee"}, Xml.Root.Elements().Select(Function(e) e.Element("LastName").Value).ToArray())

        Dim Fixed As String() = File.ReadAllLines(Path.Combine(Folder, "london.txt"))
        Assert.Equal(3, Fixed.Length)
        Assert.Equal("Ada" & Space(47) & "Lovelace" & Space(42) & "ada@example.org", Fixed(1).Substring(1, 115))

        Using Workbook As New IO.Compression.ZipArchive(File.OpenRead(Path.Combine(Folder, "london.xlsx")))
            Using Reader As New StreamReader(Workbook.GetEntry("xl/sharedStrings.xml").Open())
                Dim Strings As String = Reader.ReadToEnd()
                Assert.Contains("<t>Lovelace</t>", Strings)
                Assert.DoesNotContain("<t>Turing</t>", Strings)
            End Using
            ' Each part the workbook's relationships name is in the package.
            For Each Target In XDocument.Load(Workbook.GetEntry("xl/_rels/workbook.xml.rels").Open()).Root.Elements().Select(Function(r) r.Attribute("Target").Value)
                Assert.NotNull(Workbook.GetEntry("xl/" & Target))
            Next
        End Using
    End Sub

    ''' <summary>An .xls export (Excel 2003 XML) names its own worksheet in its filter range, _FilterDatabase.</summary>
    <Fact>
    Public Sub Export_AsExcel2003_ItsFilterRangeNamesItsOwnSheet()
        Assert.Equal(0, Run(AddressOf ReportCommands.Export, "Contacts", Path.Combine(Folder, "london.xls"), "City = London").Item1)

        Dim Workbook As XDocument = XDocument.Load(Path.Combine(Folder, "london.xls"))
        Dim ss As XNamespace = "urn:schemas-microsoft-com:office:spreadsheet"
        Dim Sheet As String = Workbook.Root.Element(ss + "Worksheet").Attribute(ss + "Name").Value
        Assert.StartsWith("='" & Sheet & "'!", Workbook.Descendants(ss + "NamedRange").Single().Attribute(ss + "RefersTo").Value)
    End Sub

    ''' <summary>
    ''' On a report without headings, a column given a heading level is an ordinary column: the RDL's table has a column
    ''' for each cell of its rows.
    ''' </summary>
    <Fact>
    Public Sub Report_HeadingLevelWithHeadingsOff_TableHasAColumnForEachCell()
        Dim Definition As New CCCReportDataSet(CCCMetaData.GetDataSource(CCCMetaData.FindDataSourceID("Contacts").Value))
        With Definition.ReportRow
            .ReportName = "Contacts without headings"
            .ReportTypeID = ReportType.Standard
            .ReportSourceID = ReportSource.Standard
            .IsPaper = True
            .PaperHasHeading = False
        End With
        For Each Column As CCC_DataSource_ColumnRow In Definition.DataSourceDefinition.Columns.SelectOrdered()
            If {"LastName", "City"}.Contains(Column.DataSourceColumnName) Then Definition.Columns.EnsureColumnIsAdded(Column, False, True, False, True)
        Next
        Definition.Columns.FindByCaption("City").ReportHeadingLevel = 1
        Dim Generator As CCCRDLGenerator = FENSALIXObjectFactory.CreateObject(Of CCCRDLGenerator)()
        Generator.Initialise(Definition, Definition.CreateDefaultUserViewForReport(), Definition.CreateDefaultUserViewForReportDataSource(), RDLDataRegion.AllDataRegion)

        Dim Rdl As XDocument = XDocument.Parse(Generator.GetRDL())
        Dim ns As XNamespace = Rdl.Root.Name.Namespace
        Dim Body As XElement = Rdl.Descendants(ns + "Tablix").Single().Element(ns + "TablixBody")
        Dim Columns As Integer = Body.Descendants(ns + "TablixColumn").Count()
        Assert.Contains("=Fields!City.Value", Body.Descendants(ns + "Value").Select(Function(v) v.Value))
        Assert.All(Body.Descendants(ns + "TablixRow"), Sub(Row) Assert.Equal(Columns, Row.Element(ns + "TablixCells").Elements(ns + "TablixCell").Count()))
    End Sub

    ''' <summary>
    ''' A report with totals on its heading gets, for each row, its heading's total label: the heading column's caption
    ''' and value, an apostrophe in the caption too.
    ''' </summary>
    <Fact>
    Public Sub Report_TotalsOnHeading_LabelEachRow_WhenTheHeadingsCaptionHasAnApostrophe()
        Dim Made As Boolean = CCCMetaData.FindReport("Contacts report") Is Nothing
        Dim Report As CCCReportDataSet = ReportCommands.GetOrCreateReport("Contacts")
        Try
            ' As the report builder edits a saved report (in memory here, not saved).
            CCCDataSetLibrary.MakeDataSetEditable(Report)
            Dim City As FENSALIX_Report_ColumnRow = Report.Columns.FindByDataSourceColumnName("City", False)
            City.Caption = "Contact's City"
            City.ReportHeadingLevel = 1
            City.FieldWidth = 100
            Report.ReportRow.PaperShowTotalsOnHeading = 1
            Dim Rows As DataTable = CCCbaseReportDataLoader.CreateReportLoader(Report, False).GetReportDataForChartAndPaper(Report, Report.CreateDefaultUserViewForReport(),
                Report.CreateDefaultUserViewForReportDataSource(), RDLDataRegion.AllDataRegion, False).PaperDataTable
            Assert.Equal("Total: Contact's City(London)", CStr(Rows.Rows.Cast(Of DataRow).First(Function(r) CStr(r("LastName")) = "Lovelace")("GroupTotalHeadingLableLevel1")))
        Finally
            If Made Then CType(FENSALIXObjectFactory.CreateObject(Of FENSALIX_ReportDataTable)().TableAdapter, FENSALIX_ReportDataTableAdapter).DeleteReportData(Report.ReportRow.ReportID.Value, True, Nothing)
        End Try
    End Sub

    ''' <summary>A workbook named without a folder, as the README's "export Contacts out.xlsx", is written in the current folder.</summary>
    <Fact>
    Public Sub Export_ToExcel_NamedWithoutAFolder_IsWrittenInTheCurrentFolder()
        Dim Before As String = Environment.CurrentDirectory
        Environment.CurrentDirectory = Folder
        Try
            Assert.Equal(0, Run(AddressOf ReportCommands.Export, "Contacts", "out.xlsx", "City = London").Item1)
        Finally
            Environment.CurrentDirectory = Before
        End Try
        Assert.True(File.Exists(Path.Combine(Folder, "out.xlsx")))
    End Sub

    ''' <summary>
    ''' A report not yet saved, as the report builder's permissions step has it, loads the Open and Edit actions it
    ''' will get.
    ''' </summary>
    <Fact>
    Public Sub NewReport_LoadsItsOpenAndEditPermissions()
        Assert.True(Db.Issues.IsAllValid, Db.Issues.GetBrokenRulesText())
        Dim NewReport As New CCCReportDataSet(CCCMetaData.GetDataSource(CCCMetaData.FindDataSourceID("Contacts").Value))
        NewReport.ReportRow.ReportName = "Contacts by city"
        Dim Permissions As New FENSALIXPermissionObjectDataSet
        Permissions.LoadForReport(NewReport, False)
        Assert.Equal({"Edit", "Open"}, Permissions.ObjectAction.Select().Select(Function(r) r.ActionName).OrderBy(Function(a) a).ToArray())
        Assert.All(Permissions.ObjectAction.Select(), Sub(r) Assert.Equal("Contacts by city", r.ObjectName))
    End Sub

    ''' <summary>
    ''' Made where decimals are written with a comma (de-DE), the RDL still gives its sizes as RDL reads them, with a point,
    ''' and so does a workbook its column widths.
    ''' </summary>
    <Fact>
    Public Sub ReportAndWorkbook_UnderACommaDecimalCulture_WriteTheirSizesWithAPoint()
        Dim Made As Boolean = CCCMetaData.FindReport("Contacts report") Is Nothing
        Dim Before As Globalization.CultureInfo = Threading.Thread.CurrentThread.CurrentCulture
        Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("de-DE")
        Try
            Assert.Equal(0, Run(AddressOf ReportCommands.Report, "Contacts", Path.Combine(Folder, "de.rdl")).Item1)
            Assert.Equal(0, Run(AddressOf ReportCommands.Export, "Contacts", Path.Combine(Folder, "de.xlsx")).Item1)
        Finally
            Threading.Thread.CurrentThread.CurrentCulture = Before
            ' The report test sees the report made first.
            If Made Then CType(FENSALIXObjectFactory.CreateObject(Of FENSALIX_ReportDataTable)().TableAdapter, FENSALIX_ReportDataTableAdapter).DeleteReportData(CCCMetaData.FindReport("Contacts report").ReportRow.ReportID.Value, True, Nothing)
        End Try

        Dim Sizes As String() = XDocument.Load(Path.Combine(Folder, "de.rdl")).Descendants().Where(Function(e) Not e.HasElements AndAlso (e.Value.EndsWith("cm") OrElse e.Value.EndsWith("pt"))).Select(Function(e) e.Value).ToArray()
        Assert.NotEmpty(Sizes)
        Assert.All(Sizes, Sub(s) Assert.Matches("^[0-9]+(\.[0-9]+)?(cm|pt)$", s))
        Using Workbook As New IO.Compression.ZipArchive(File.OpenRead(Path.Combine(Folder, "de.xlsx")))
            Dim Sheet As XDocument = XDocument.Load(Workbook.GetEntry("xl/worksheets/sheet1.xml").Open())
            Dim Widths As String() = Sheet.Descendants(Sheet.Root.Name.Namespace + "col").Select(Function(c) c.Attribute("width").Value).ToArray()
            Assert.NotEmpty(Widths)
            Assert.All(Widths, Sub(w) Assert.Matches("^[0-9]+(\.[0-9]+)?$", w))
        End Using
    End Sub

    ''' <summary>A report column looked up by a caption of a single quote is not found; a quoted caption finds its column.</summary>
    <Fact>
    Public Sub Report_FindByCaption_OfASingleQuote_FindsNoColumn()
        Dim Definition As New CCCReportDataSet(CCCMetaData.GetDataSource(CCCMetaData.FindDataSourceID("Contacts").Value))
        For Each Column As CCC_DataSource_ColumnRow In Definition.DataSourceDefinition.Columns.SelectOrdered()
            If Column.DataSourceColumnName = "City" Then Definition.Columns.EnsureColumnIsAdded(Column, False, True, False, True)
        Next
        Assert.Null(Definition.Columns.FindByCaption("'"))
        Assert.NotNull(Definition.Columns.FindByCaption("'City'"))
    End Sub

    ''' <summary>A UTC and a local date, written to JSON and read back (as a saved report's JSON is), keep their time and kind.</summary>
    <Fact>
    Public Sub Json_UtcAndLocalDates_ReadBackAsTheSameTimeAndKind()
        For Each Value As Date In {New Date(2026, 3, 1, 12, 30, 45, DateTimeKind.Utc), New Date(2026, 7, 1, 9, 15, 0, DateTimeKind.Local)}
            Dim Back As Date = FENSALIXDataSerializationLibraryJSON.GetValueFromString(Of Date)(FENSALIXDataSerializationLibraryJSON.GetStringFromValue(Value))
            Assert.Equal(Value.Kind, Back.Kind)
            Assert.Equal(Value.ToUniversalTime(), Back.ToUniversalTime())
        Next
    End Sub

End Class
