Imports System.IO
Imports EvlaVan.TorbeRel.BrivaBex
Imports EvlaVan.TorbeRel.VallaDor

''' <summary>
''' Import definitions on the example's Screens menu: a definition for a CSV into Contacts is built and saved through
''' the import definition builder, then opened in the import wizard (each wizard's steps listed by name).
''' </summary>
<Collection("Screens")>
Public Class ImportWizardTests

    Public Sub New(Host As ScreenTests.ScreensHost)
    End Sub

    Private Shared Function StepNames(Wizard As CCCbaseWizardForm) As List(Of String)
        Dim Steps = DirectCast(ExampleHostTests.Named(Wizard, "grdStepList"), Janus.Windows.GridEX.GridEX)
        Return Steps.GetRows().Select(Function(r) r.Cells("StepName").Text).ToList()
    End Function

    Private Shared Function Query(SQL As String) As DataTable
        Return CCCSQLUpgradeLibrary.ExecSQLDataTableCore(SQL, FENSALIXDatabaseConnectInfo.MainSystemDatabaseDBInfo, "", Nothing)
    End Function

    ''' <summary>
    ''' The builder: a comma-delimited file with a header line, its fields three Contacts columns (one ticked unique),
    ''' inserted, saved by name with its fields; Run Import opens the import wizard on the saved definition.
    ''' </summary>
    <Fact>
    Public Sub ImportDefinition_BuiltAndSaved_ThenRunOpensTheImportWizard()
        Dim Csv As String = Path.Combine(Path.GetTempPath(), "brivabex-import-" & Process.GetCurrentProcess().Id & ".csv")
        File.WriteAllText(Csv, "FirstName,LastName,City" & vbCrLf & "Edsger,Dijkstra,Eindhoven" & vbCrLf & "Barbara,Liskov,Boston" & vbCrLf)
        Dim Selection = ScreenTests.OpenScreen(Of FENSALIXImportDefinitionBuilderSelectionForm)("Import Definitions")
        Dim Definitions = ScreenTests.Grid(Selection, "grdImportDefinition")
        Dim Names As List(Of String) = Nothing
        Dim Closed As Boolean
        Try
            ' The builder opens in the list's form, not modal: the user works in it once New has returned (a command run
            ' while New's own opening still pumps messages is refused, as one command never runs inside another).
            Definitions.NewRecordCommand.Execute(Definitions)
            ScreenTests.Pump()
            Dim Build As Action(Of Form) = Sub(f)
                                                              Dim Builder = DirectCast(f, FENSALIXImportDefinitionBuilder)
                                                              Names = StepNames(Builder)
                                                              Dim Options = ExampleHostTests.Named(Builder, "CccFileOptions_FileType1")
                                                              ExampleHostTests.Named(Options, "txtFilename").Text = Csv
                                                              CallByName(ExampleHostTests.Named(Options, "chkIncludesRowHeader"), "Checked", CallType.Set, True)
                                                              Builder.NextStep()
                                                              Dim Destination = ExampleHostTests.Named(Builder, "ImportDataSourceDestinationPicker")
                                                              DirectCast(ExampleHostTests.Named(Destination, "cfcDataSourceID"), CCCField).Value = CCCMetaData.FindDataSourceID(BrivaBexExample.MainForm.ExampleDataSourceName).Value
                                                              Dim Fields = ScreenTests.Grid(Builder, "grdField")
                                                              For Each Column In {"FirstName", "LastName", "City"}
                                                                  ScreenTests.Answer(Sub() Fields.NewRecordCommand.Execute(Fields),
                                                                      GetType(FENSALIXImportDefinitionBuilder_AddField), Sub(a)
                                                                                                                             Dim Available = DirectCast(ExampleHostTests.Named(ExampleHostTests.Named(a, "grdDataSourceColumns"), "GridAvailableColumns"), Janus.Windows.GridEX.GridEX)
                                                                                                                             Available.SelectedItems.Clear()
                                                                                                                             Available.SelectedItems.Add(Available.GetRows().First(Function(r) CStr(r.Cells("ColumnName").Value) = Column).Position)
                                                                                                                             DirectCast(a, CCCbaseDetailsForm).OKCommand.Execute(a)
                                                                                                                         End Sub)
                                                              Next
                                                              ' LastName made unique by one click on its box (the ID and name columns first narrowed, as a user drags their
                                                              ' edges, so the box shows whole in the test's small window), the focus then taken by Next.
                                                              Dim Cells = Fields.DataGrid
                                                              Cells.Columns("FileImportDefinitionFieldID").Width = 10 : Cells.Columns("DataSourceColumnName").Width = 80
                                                              Dim Box = Cells.GetCellDisplayRectangle(Cells.Columns("IsOneOfUniqueFields").Index, Cells.Rows.Cast(Of DataGridViewRow).Single(Function(r) CStr(r.Cells("DataSourceColumnName").Value) = "LastName").Index, False)
                                                              GridRightClickTests.Send(Cells, &H201, 1, New Drawing.Point(Box.X + Box.Width \ 2, Box.Y + Box.Height \ 2))
                                                              GridRightClickTests.Send(Cells, &H202, 0, New Drawing.Point(Box.X + Box.Width \ 2, Box.Y + Box.Height \ 2))
                                                              ExampleHostTests.Named(Builder, "btnNext").Select()
                                                              Assert.True(CBool(Fields.DataTable.Rows.Cast(Of DataRow).Single(Function(r) CStr(r("DataSourceColumnName")) = "LastName")("IsOneOfUniqueFields")), "the click ticked LastName's unique box")
                                                              Builder.NextStep()
                                                              DirectCast(ExampleHostTests.Named(Builder, "cboImportBehaviour"), Janus.Windows.EditControls.UIComboBox).SelectedValue = CByte(ImportBehaviour.Insert)
                                                              Builder.NextStep()
                                                              ExampleHostTests.Named(Builder, "txtImportName").Text = "Contacts CSV"
                                                              Builder.NextStep()
                                                              Closed = Builder.IsDisposed
                                                              If Not Closed Then Builder.Close()
                                                          End Sub
            Build(Application.OpenForms.OfType(Of FENSALIXImportDefinitionBuilder).Single())
            Assert.Equal({"Specify File/Database Import Options", "Define File/Database Import Fields", "Select Import Behaviour", "Final Step"}, Names)
            Assert.True(Closed)
            Assert.Equal({"City", "FirstName", "LastName"}, Query("SELECT f.DataSourceColumnName FROM _CCC_FileImportDefinition d JOIN _CCC_FileImportDefinition_LineFormat l ON l.FileImportDefinitionID = d.FileImportDefinitionID JOIN _CCC_FileImportDefinition_Field f ON f.FileImportDefinitionLineFormatID = l.FileImportDefinitionLineFormatID WHERE d.FileImportDefinitionName = 'Contacts CSV' ORDER BY 1").Rows.Cast(Of DataRow).Select(Function(r) CStr(r(0))).ToArray())
            ' Run Import on the saved definition opens the import wizard on it, its steps listed by name.
            Dim WizardNames As List(Of String) = Nothing
            Dim FirstStep As Object = Nothing
            Dim Summary As Object = Nothing
            Definitions.FindRow(Definitions.DataTable.Rows.Cast(Of DataRow).First(Function(r) CStr(r("FileImportDefinitionName")) = "Contacts CSV"), True)
            ScreenTests.Answer(Sub() Selection.ImportExecuteCommand.Execute(Definitions),
                GetType(FENSALIXImportWizard), Sub(f)
                                                   WizardNames = StepNames(DirectCast(f, FENSALIXImportWizard))
                                                   Dim Wizard = DirectCast(f, FENSALIXImportWizard)
                                                   FirstStep = Wizard.CurrentStep
                                                   ' The CSV added through the file picker's dialog (Select Files... on its button's menu), matched to the definition; Next imports it.
                                                   Dim Files = DirectCast(Wizard.CurrentStep.GetType().GetProperty("FensalixImportWizard_PickMultipleFiles_Type", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(Wizard.CurrentStep), Control)
                                                   Dim SelectFiles = DirectCast(ExampleHostTests.Named(Files, "btnSelectFiles"), Janus.Windows.EditControls.UIButton)
                                                   SelectFiles.PerformClick()
                                                   Dim Menu = DirectCast(GetType(Janus.Windows.UI.CommandBars.UIContextMenu).GetField("m_Strip", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(SelectFiles.DropDownContextMenu), ContextMenuStrip)
                                                   ScreenTests.Answer(Sub() Menu.Items.Cast(Of ToolStripItem).First(Function(i) i.Text = "Select Files...").PerformClick(),
                                                       ExampleHostTests.FileDialogForm, Sub(d) ExampleHostTests.AnswerFileDialog(d, Csv))
                                                   Wizard.NextStep()
                                                   Summary = Wizard.CurrentStep
                                                   Wizard.NextStep()
                                                   Wizard.NextStep()
                                                   If Not f.IsDisposed Then f.Close()
                                               End Sub)
            Assert.Equal({"Pick data to Import", "Import Progress", "Importing Status Summary", "Import final step"}, WizardNames)
            Assert.IsType(Of FENSALIXImportWizardStep_PickFiles)(FirstStep)
            Assert.IsType(Of FENSALIXImportWizardStep_ImportSummary)(Summary)
            Assert.Equal({"Boston", "Eindhoven"}, Query("SELECT City FROM Contacts WHERE LastName IN ('Dijkstra','Liskov') ORDER BY City").Rows.Cast(Of DataRow).Select(Function(r) CStr(r(0))).ToArray())
        Finally
            Selection.Close()
            CCCSQLUpgradeLibrary.ExecSQLCore("DELETE FROM Contacts WHERE LastName IN ('Dijkstra','Liskov')", FENSALIXDatabaseConnectInfo.MainSystemDatabaseDBInfo, "", New FENSALIXBrokenRulesList, False)
            File.Delete(Csv)
        End Try
    End Sub

End Class
