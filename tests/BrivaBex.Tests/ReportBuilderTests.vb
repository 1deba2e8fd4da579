Imports EvlaVan.TorbeRel.BrivaBex
Imports EvlaVan.TorbeRel.VallaDor

''' <summary>The report builder, opened from the example's Screens menu, on the example's data source.</summary>
<Collection("Screens")>
Public Class ReportBuilderTests

    Public Sub New(Host As ScreenTests.ScreensHost)
    End Sub

    ''' <summary>
    ''' A paper report built on the selection screen's New (paper format, the Contacts data source picked by name, three
    ''' of its columns, a name) is saved with no error shown, and its preview from the selection screen shows every contact.
    ''' A digit typed on the number pad in the column list finds no column (its key code is no letter).
    ''' </summary>
    <Fact>
    Public Sub NewPaperReport_IsSavedAndItsPreviewShowsTheContacts()
        Const ReportName As String = "Contacts by name"
        Dim Selection = ScreenTests.OpenScreen(Of CCCReportBuilderSelectionForm)("Report Builder")
        Dim Reports = ScreenTests.Grid(Selection, "grdReports")
        Reports.NewRecordCommand.Execute(Reports)
        ScreenTests.Pump()
        Dim Builder = Application.OpenForms.OfType(Of FENSALIXReportBuilder).Last()
        DirectCast(ExampleHostTests.Named(Builder.CurrentStep, "chkPaper"), CheckBox).Checked = True
        Builder.NextStep()
        ScreenTests.Pump()
        ExampleHostTests.Named(Builder.CurrentStep, "cboDataSourceID").Text = BrivaBexExample.MainForm.ExampleDataSourceName
        ScreenTests.Pump()
        Builder.NextStep()
        ScreenTests.Pump()
        Dim Columns = DirectCast(Builder.CurrentStep, FENSALIXReportBuilderStep_PickColumns)
        Dim Available = Columns.grdDataSourceColumns.grdSearch
        Available.WaitForDataToLoad()
        Available.DataGrid.Row = 0
        GetType(Control).GetMethod("OnKeyDown", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(Available.DataGrid, {New KeyEventArgs(Keys.NumPad3)})
        Assert.Equal(0, Available.DataGrid.Row)
        For Each Name In {"FirstName", "LastName", "City"}
            Dim Position = Enumerable.Range(0, Available.DataGrid.RowCount).First(Function(p) CStr(CType(Available.DataGrid.GetRow(p).DataRow, DataRowView)("DataSourceColumnName")) = Name)
            Available.DataGrid.SelectedItems.Clear()
            Available.DataGrid.SelectedItems.Add(Position)
            Columns.ColumnAllocateUnallocate_AllocateUnallocate(Nothing, New FENSALIXAllocateUnallocate.FENSALIXAllocateUnallocateEventArgs(CCCDataSetLibrary.CCCMoveAllocatedRows.AllocateSelectedRow))
        Next
        ' Criteria, filter and sort, paper layout as they come.
        For i = 1 To 4
            Builder.NextStep()
            ScreenTests.Pump()
            If TypeOf Builder.CurrentStep Is FENSALIXReportBuilderStep_AllocatePermissions Then Exit For
        Next
        CObj(ExampleHostTests.Named(Builder.CurrentStep, "fldReportName")).Value = ReportName
        ' No group is given the edit permission: the builder warns, and the user goes on.
        ExampleHostTests.WithAnswers(Sub() Builder.NextStep(),
                                     New ExampleHostTests.Answer(GetType(FENSALIXCustomDialogMessage), Sub(f) DirectCast(ExampleHostTests.Named(f, "btn2"), Janus.Windows.EditControls.UIButton).PerformClick()))
        ScreenTests.Pump()
        Assert.IsType(Of FENSALIXReportBuilderStep_FinalWizardStep)(Builder.CurrentStep)
        Builder.NextStep()
        ScreenTests.Pump()
        Assert.Empty(Application.OpenForms.OfType(Of FENSALIXExceptionMessage)())

        Dim Saved As CCCReportDataSet = CCCMetaData.FindReport(ReportName)
        Assert.NotNull(Saved)
        Try
            Assert.Equal({"FirstName", "LastName", "City"}, Saved.Columns.SelectOrdered().Select(Function(c) c.Caption))
            Reports.FindRow(Reports.DataTable.Rows.Cast(Of DataRow).First(Function(r) Convert.ToString(r("ReportName")) = ReportName), True)
            ScreenTests.Pump()
            Selection.ReportToolbar.PreviewPaperCommand.Execute(Selection.ReportToolbar)
            ScreenTests.Pump()
            Dim Viewer = Application.OpenForms.OfType(Of FENSALIXReportViewer).Single()
            Dim Shown As String = FENSALIXFormLibrary.GetAllChildControls(Of Microsoft.Reporting.WinForms.ReportViewer)(Viewer, True).Single().RenderedText
            Dim Contacts = FENSALIXDataTableFactory.CreateDataTable(CCCMetaData.FindDataSource(BrivaBexExample.MainForm.ExampleDataSourceName))
            Contacts.TableAdapter.Load(Contacts, FENSALIXDataViewDataSet.CreateDataViewDefault(Contacts))
            Assert.NotEmpty(Contacts.Rows)
            For Each Contact As DataRow In Contacts.Rows
                Assert.Contains(String.Join(vbTab, Contact("FirstName"), Contact("LastName"), Contact("City")), Shown)
            Next
        Finally
            ' Closed whether or not the test passed, so the next test can open the Report Builder.
            Application.OpenForms.OfType(Of FENSALIXReportViewer).ToList().ForEach(Sub(v) v.Close())
            Selection.Close()
            CType(FENSALIXObjectFactory.CreateObject(Of FENSALIX_ReportDataTable)().TableAdapter, FENSALIX_ReportDataTableAdapter).DeleteReportData(Saved.ReportRow.ReportID.Value, True, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' A report column's details (the columns step's Add Expr... and a column's details) and the paper layout's title
    ''' format are made, their Bold boxes bound to the row's bold through BindableValue.
    ''' </summary>
    <Fact>
    Public Sub ColumnPropertiesAndTitleFormat_AreMadeWithTheirBoldBoxesBound()
        Using Props = FENSALIXObjectFactory.CreateObject(Of FENSALIXReportBuilder_ColumnProperties)(), Title = FENSALIXObjectFactory.CreateObject(Of FENSALIXReportBuilder_ReportTitleFormat)()
            Assert.Equal("TextIsBold", ExampleHostTests.Named(Props, "chkTextFontBold").DataBindings("BindableValue").BindingMemberInfo.BindingField)
            Assert.Equal("TitleIsBold", ExampleHostTests.Named(Title, "chkTextFontBold").DataBindings("BindableValue").BindingMemberInfo.BindingField)
        End Using
    End Sub

    ''' <summary>
    ''' The data source manager (the builder's Maintain data source button) imports validation rule files: a file that
    ''' holds no rule is reported on the import's summary, naming the file.
    ''' </summary>
    <Fact>
    Public Sub DataSourceManager_ValidationRuleImportReportsAFileWithNoRule()
        Dim RuleFile = IO.Path.Combine(IO.Path.GetTempPath(), "brivabex-norule.cccvr.xml")
        IO.File.WriteAllText(RuleFile, "<FENSALIXDataValidationRuleDataSet />")
        Dim Selection = ScreenTests.OpenScreen(Of CCCReportBuilderSelectionForm)("Report Builder")
        Dim Reports = ScreenTests.Grid(Selection, "grdReports")
        Reports.NewRecordCommand.Execute(Reports)
        ScreenTests.Pump()
        Dim Builder = Application.OpenForms.OfType(Of FENSALIXReportBuilder).Last()
        DirectCast(ExampleHostTests.Named(Builder.CurrentStep, "chkPaper"), CheckBox).Checked = True
        Builder.NextStep()
        ScreenTests.Pump()
        DirectCast(ExampleHostTests.Named(Builder.CurrentStep, "btnMaintainDataSource"), Button).PerformClick()
        ScreenTests.Pump()
        Dim Manager = Application.OpenForms.OfType(Of FENSALIXDataSourceManager).Last()
        Dim Summary As String = Nothing
        Assert.Equal(0, ExampleHostTests.WithAnswers(Sub() Manager.ValidationRuleImportCommand.Execute(ScreenTests.Grid(Manager, "grdValidationRules")),
            New ExampleHostTests.Answer(ExampleHostTests.FileDialogForm, Sub(d) ExampleHostTests.AnswerFileDialog(d, RuleFile)),
            New ExampleHostTests.Answer(GetType(FENSALIXCustomDialogMessage), Sub(f)
                                                                                  Summary = ExampleHostTests.ShownText()
                                                                                  DirectCast(ExampleHostTests.Named(f, "btn1"), Janus.Windows.EditControls.UIButton).PerformClick()
                                                                              End Sub)))
        Manager.Close()
        ScreenTests.Answer(Sub() Builder.Close(), GetType(FENSALIXCustomDialogMessage),
                           Sub(f) FENSALIXFormLibrary.GetAllChildControls(Of Button)(f, True).First(Function(b) b.Text = "&Confirm lose changes").PerformClick())
        Selection.Close()
        Assert.Contains("Imported with Errors", Summary)
        Assert.Contains("brivabex-norule.cccvr.xml", Summary)
    End Sub

    ''' <summary>
    ''' A report grid with headings keeps a detail column whose caption the user changed in the view: the report column is
    ''' found by the view column's name, as the heading columns are.
    ''' </summary>
    <Fact>
    Public Sub HeadingsGrid_KeepsADetailColumnWithItsOwnCaption()
        Dim Definition As New CCCReportDataSet(CCCMetaData.GetDataSource(CCCMetaData.FindDataSourceID(BrivaBexExample.MainForm.ExampleDataSourceName).Value))
        Definition.ReportRow.ReportName = "Contacts by city"
        For Each Column As CCC_DataSource_ColumnRow In Definition.DataSourceDefinition.Columns.SelectOrdered()
            If {"LastName", "City"}.Contains(Column.DataSourceColumnName) Then Definition.Columns.EnsureColumnIsAdded(Column, False, True, False, True)
        Next
        Definition.Columns.FindByCaption("City").ReportHeadingLevel = 1
        Dim View = Definition.CreateDefaultUserViewForReport()
        View.Columns.FindByDataViewColumnName("LastName").Caption = "Surname"
        Dim Grid As New Janus.Windows.GridEX.GridEX With {.RootTable = New Janus.Windows.GridEX.GridEXTable()}
        CCCDataViewJanusGridExLibrary.AddColumnsForHeadings(Grid, Definition, View, New DataTable(), False)
        Assert.True(Grid.RootTable.Columns("LastName").Visible)
        ' The report viewer, whose columns the user may change, counts it as a column that is no heading.
        Definition.ReportRow.PaperHasHeading = True
        Definition.ReportRow.CanChangeColumns = True
        Using Viewer = FENSALIXObjectFactory.CreateObject(Of FENSALIXReportViewer)()
            Viewer.Initialise(Definition, View, Definition.CreateDefaultUserViewForReportDataSource(), ReportFormat.Paper, False, True)
            Dim Rules = DirectCast(GetType(FENSALIXReportViewer).GetMethod("ValidateReportHeadingColumns", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(Viewer, Nothing), FENSALIXBrokenRulesList)
            Assert.True(Rules.IsAllValid, Rules.GetBrokenRulesText())
        End Using
    End Sub

End Class
