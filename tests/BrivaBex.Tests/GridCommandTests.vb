Imports System.IO
Imports EvlaVan.TorbeRel.BrivaBex
Imports EvlaVan.TorbeRel.VallaDor

''' <summary>
''' The commands of the example's Contacts grid (BrivaBex's data grid over the example's own data source), each run on
''' the grid the example's Screens menu opens, as a user would run it.
''' </summary>
<Collection("Screens")>
Public Class GridCommandTests

    Public Sub New(Host As ScreenTests.ScreensHost)
    End Sub

    ''' <summary>The Contacts grid of the example's Screens menu, loaded.</summary>
    Private Shared Function ContactsGrid() As FENSALIXWinDataGrid
        Dim Grid = ScreenTests.OpenScreen(Of FENSALIXGenericMaintenanceListAndDetailsForm)(BrivaBexExample.MainForm.ExampleDataSourceName).grdList
        Grid.WaitForDataToLoad()
        Return Grid
    End Function

    ''' <summary>Export to Excel writes the grid's rows to the workbook named in the save dialog (the framework's xlsx writer).</summary>
    <Fact>
    Public Sub ExportToExcel_WritesTheGridsRowsToTheNamedWorkbook()
        Dim Grid = ContactsGrid()
        Dim Workbook As String = Path.Combine(Path.GetTempPath(), "brivabex-grid-contacts.xlsx")
        File.Delete(Workbook)
        ' The save dialog (Mono's file dialog form) is given the workbook's path as its file name.
        ScreenTests.Answer(Sub() Grid.ExportToExcelCommand.Execute(Grid), GetType(Form),
                           Sub(f)
                               FENSALIXFormLibrary.GetAllChildControls(Of ComboBox)(f, True).Single(Function(c) c.Text = "Contacts.xlsx").Text = Workbook
                               FENSALIXFormLibrary.GetAllChildControls(Of Button)(f, True).Single(Function(b) b.Text = "Save").PerformClick()
                           End Sub)
        Using Zip As New IO.Compression.ZipArchive(File.OpenRead(Workbook))
            Using Reader As New StreamReader(Zip.GetEntry("xl/sharedStrings.xml").Open())
                Dim Strings As String = Reader.ReadToEnd()
                Assert.Contains("<t>Lovelace</t>", Strings)
                Assert.Contains("<t>Turing</t>", Strings)
            End Using
        End Using
        Grid.FindForm().Close()
    End Sub

    ''' <summary>The data source manager command opens the manager on the grid's data source (Contacts), listing its columns.</summary>
    <Fact>
    Public Sub DataSourceManager_OpensOnTheGridsDataSourceWithItsColumns()
        Dim Grid = ContactsGrid()
        Grid.DisplayDataSourceOptionsCommand.Execute(Grid)
        ScreenTests.Pump()
        Dim Manager = Application.OpenForms.OfType(Of FENSALIXDataSourceManagerDetails).Single()
        Assert.Equal("Contacts", Manager.DataRow.DataSourceName)
        Assert.Equal({"City", "ContactID", "Email", "FirstName", "LastName", "Phone"}, ScreenTests.GridValues(ScreenTests.Grid(Manager, "grdColumns"), "DataSourceColumnName").OrderBy(Function(c) c).ToArray())
        Manager.Close()
        Grid.FindForm().Close()
    End Sub

    ''' <summary>
    ''' A criterion on the grid's view (City), given its value in the criteria form the factory picks for it (the text
    ''' form, opened as the criteria panel opens it), filters the grid's rows to that value once the grid reloads.
    ''' </summary>
    <Fact>
    Public Sub CriteriaForm_FiltersTheGridsRowsToTheValueGiven()
        Dim Grid = ContactsGrid()
        Dim View = Grid.DataView
        Dim Criterion = View.Criteria.NewRow()
        Criterion.DataViewID = View.GetMainDataViewRow().DataViewID
        Criterion.Expression1 = "City"
        Criterion.CriteriaName = "City"
        Criterion._Operator = FilterOperator.OperatorEquals
        Criterion.Expression2Type = ColumnType.HardCodedValue
        Criterion.IsUserEditable = True
        View.Criteria.AddRow(Criterion)
        Dim Criteria = FENSALIXCriteriaFormFactory.CreateCriteriaForm(Criterion, New CCCReportUserViews(View))
        DirectCast(Grid.FindForm(), CCCbaseForm).OpenChildForm(Criteria, Criterion.DataViewCriteriaExpressionID.ToString(), Nothing)
        Criteria.Initialise(Criterion, New CCCReportUserViews(View))
        Dim Text = Assert.IsType(Of FENSALIXCriteriaFormForText)(Criteria)
        Text.optExactMatch.Checked = True
        Text.txtExactMatch.Text = "London"
        DirectCast(ExampleHostTests.Named(Text, "btnOK"), Button).PerformClick()
        Grid.LoadData()
        Assert.Equal({"Berners-Lee", "Lovelace"}, ScreenTests.GridValues(Grid, "LastName").OrderBy(Function(n) n).ToArray())
        Grid.FindForm().Close()
    End Sub

    ''' <summary>
    ''' A snapshot criterion (a lookup on the offline info), given Last 2 Days in the form the factory picks for it, keeps
    ''' the two most recent of the grid's four daily snapshots, not another data source's later one. Last 2.5 Days is
    ''' refused, the form kept open (its number, read as a whole number, threw as OK saved it).
    ''' </summary>
    <Fact>
    Public Sub SnapshotCriteriaForm_LastPeriodKeepsTheMostRecentSnapshots()
        Dim Grid = ContactsGrid()
        Dim View = Grid.DataView
        Dim DB = FENSALIXDatabaseConnectInfo.MainSystemDatabaseDBInfo
        CCCSQLUpgradeLibrary.ExecSQLCore("INSERT INTO _CCC_DataSource_OfflineInfo (DataSourceID, SnapshotID, LastSnapshotTime, DailySnapshot) VALUES " &
            String.Join(",", {1, 2, 3, 4}.Select(Function(i) String.Format("('{0}', {1}, '2024-01-0{1}', 1)", Grid.DataTable.DataSourceID, i))) &
            ", ('" & Guid.Empty.ToString() & "', 5, '2024-01-05', 1)", DB, "", New FENSALIXBrokenRulesList, False)
        Dim Criterion = View.Criteria.NewRow()
        Criterion.DataViewID = View.GetMainDataViewRow().DataViewID
        Criterion.Expression1 = "ContactID"
        Criterion.CriteriaName = "Snapshot"
        Criterion.CriteriaTypeID = CriteriaTypeOverride.DataSourceLookup
        Criterion.LookupDataSourceID = FENSALIXObjectFactory.CreateObject(Of FENSALIX_DataSource_OfflineInfoDataTable)().DataSourceID
        Criterion.LookupDataSourceColumnName = "SnapshotID"
        Criterion.IsUserEditable = True
        View.Criteria.AddRow(Criterion)
        Dim Criteria = FENSALIXCriteriaFormFactory.CreateCriteriaForm(Criterion, New CCCReportUserViews(View))
        DirectCast(Grid.FindForm(), CCCbaseForm).OpenChildForm(Criteria, Criterion.DataViewCriteriaExpressionID.ToString(), Nothing)
        Criteria.Initialise(Criterion, New CCCReportUserViews(View))
        Assert.IsType(Of FENSALIXCriteriaFormForSnapshotID)(Criteria).optPeriod.Checked = True
        ExampleHostTests.Named(Criteria, "txtNumber").Text = "2.5"
        DirectCast(ExampleHostTests.Named(Criteria, "btnOK"), Button).PerformClick()
        ScreenTests.Pump()
        Assert.Contains("whole number", ExampleHostTests.ShownText())
        Assert.False(Criteria.IsDisposed)
        ExampleHostTests.Named(Criteria, "txtNumber").Text = "2"
        DirectCast(ExampleHostTests.Named(Criteria, "btnOK"), Button).PerformClick()
        CCCSQLUpgradeLibrary.ExecSQLCore("DELETE FROM _CCC_DataSource_OfflineInfo", DB, "", New FENSALIXBrokenRulesList, False)
        Assert.Equal("Last 2 Days", Criterion.Expression2DisplayValues)
        Assert.Equal("4,3", Criterion.Expression2)
        Grid.FindForm().Close()
    End Sub

    ''' <summary>
    ''' View settings: a filter added in the grid's view settings (City equals London, as a row of its filter grid) and
    ''' applied reloads the grid with only the rows it keeps.
    ''' </summary>
    <Fact>
    Public Sub ViewSettings_AnAppliedFilterLimitsTheGridsRows()
        Dim Grid = ContactsGrid()
        Grid.ViewSettingsCommand.Execute(Grid)
        ScreenTests.Pump()
        Dim Settings = Application.OpenForms.OfType(Of FENSALIXDataViewSettings).Single()
        Settings.DataRow.DataViewName = "London contacts"
        Settings.DataSet.Filters.AddRow(LogicAndOr.And, "City", FilterOperator.OperatorEquals, "London", True)
        Settings.OKCommand.Execute(Settings)
        ScreenTests.Pump()
        Assert.Equal({"Berners-Lee", "Lovelace"}, ScreenTests.GridValues(Grid, "LastName").OrderBy(Function(n) n).ToArray())
        Grid.FindForm().Close()
    End Sub

    ''' <summary>
    ''' Bulk update on the City cell of a selected contact: the form offers that column, and the value typed (a SQL
    ''' text, as the form takes it), applied to the selected row and confirmed, is saved for that row only.
    ''' </summary>
    <Fact>
    Public Sub BulkUpdate_SetsTheSelectedColumnOfTheSelectedRow()
        Dim Grid = ContactsGrid()
        Grid.FindRow(Grid.DataTable.Rows.Cast(Of DataRow).Single(Function(r) CStr(r("LastName")) = "Lovelace"), True)
        Grid.DataGrid.CurrentColumn = Grid.DataGrid.RootTable.Columns("City")
        Assert.Equal(0, ExampleHostTests.WithAnswers(Sub() Grid.BulkUpdatesCommand.Execute(Grid),
            New ExampleHostTests.Answer(GetType(FENSALIXActionDataUpdatesForm), Sub(f)
                                                                               Dim Updates = DirectCast(f, FENSALIXActionDataUpdatesForm)
                                                                               Dim Column = Updates.ActionDataUpdateDataSet.FENSALIX_ActionDataUpdateColumn.Single()
                                                                               Assert.Equal("City", Column.DBColumnName)
                                                                               Column.ValueExpression = "'Cambridge'"
                                                                               Updates.optSelectedRows.Checked = True
                                                                               Updates.btnApply.PerformClick()
                                                                               f.Close()
                                                                           End Sub),
            New ExampleHostTests.Answer(GetType(FENSALIXCustomDialogMessage), Sub(f) FENSALIXFormLibrary.GetAllChildControls(Of Button)(f, True).First(Function(b) b.Text = "&Yes").PerformClick())))
        Dim Cities = CCCSQLUpgradeLibrary.ExecSQLDataTableCore("SELECT LastName, City FROM Contacts WHERE City IS NOT NULL", FENSALIXDatabaseConnectInfo.MainSystemDatabaseDBInfo, "", Nothing).Rows.Cast(Of DataRow).ToDictionary(Function(r) CStr(r(0)), Function(r) CStr(r(1)))
        ' Put back, as the other tests expect.
        CCCSQLUpgradeLibrary.ExecSQLCore("UPDATE Contacts SET City='London' WHERE LastName='Lovelace'", FENSALIXDatabaseConnectInfo.MainSystemDatabaseDBInfo, "", New FENSALIXBrokenRulesList, False)
        Assert.Equal("Cambridge", Cities("Lovelace"))
        Assert.Equal("London", Cities("Berners-Lee"))
        Grid.FindForm().Close()
    End Sub

    ''' <summary>
    ''' The notes columns the metadata adds are worked out by the SQL: once a contact has two notes, one an alert, the grid
    ''' shows its Count Of Notes 2 and Count Of Alert Notes 1, and 0 for a contact with none.
    ''' </summary>
    <Fact>
    Public Sub NotesColumns_ShowEachContactsCountOfNotes()
        Dim Grid = ContactsGrid()
        Dim Contact = Grid.DataTable.Rows.Cast(Of FENSALIXDataRow).First(), Other = Grid.DataTable.Rows.Cast(Of FENSALIXDataRow).Last()
        Dim ContactID As Object = Contact("ContactID"), OtherID As Object = Other("ContactID")
        FENSALIX_NoteDataTable.AddNewNote("Phoned about the meeting", False, False, Contact, Nothing, Nothing, False, Nothing, False, Nothing, Nothing)
        FENSALIX_NoteDataTable.AddNewNote("Has not paid", True, False, Contact, Nothing, Nothing, False, Nothing, False, Nothing, Nothing)
        Try
            Grid.ReloadListToShowChangedData()
            Grid.WaitForDataToLoad()
            Dim Counts = Function(ID As Object) Grid.DataTable.Rows.Cast(Of DataRow).Where(Function(r) r("ContactID").Equals(ID)).Select(Function(r) {Convert.ToString(r("_CountOfNotes")), Convert.ToString(r("_CountOfAlertNotes"))}).Single()
            Assert.Equal({"2", "1"}, Counts(ContactID))
            Assert.Equal({"0", "0"}, Counts(OtherID))
        Finally
            CCCSQLUpgradeLibrary.ExecSQLCore("DELETE FROM _CCC_Note", FENSALIXDatabaseConnectInfo.MainSystemDatabaseDBInfo, "", New FENSALIXBrokenRulesList, False)
            Grid.FindForm().Close()
        End Try
    End Sub

    ''' <summary>Default Report on the Contacts grid opens the report viewer, which shows every contact's row.</summary>
    <Fact>
    Public Sub DefaultReport_ShowsTheGridsRowsInTheViewer()
        Dim Grid = ContactsGrid()
        Dim LastNames = ScreenTests.GridValues(Grid, "LastName").ToArray()
        Grid.DefaultReportCommand.Execute(Grid)
        ScreenTests.Pump()
        Dim Viewer = Application.OpenForms.OfType(Of FENSALIXReportViewer).Single()
        Dim Shown As String = FENSALIXFormLibrary.GetAllChildControls(Of Microsoft.Reporting.WinForms.ReportViewer)(Viewer, True).Single().RenderedText
        Viewer.Close()
        Grid.FindForm().Close()
        Assert.NotEmpty(LastNames)
        For Each Name In LastNames
            Assert.Contains(Name, Shown)
        Next
    End Sub

End Class
