Imports System.IO
Imports EvlaVan.TorbeRel.BrivaBex
Imports EvlaVan.TorbeRel.VallaDor

''' <summary>The import definition builder's source format, picked from its drop-down list as the user picks it.</summary>
<Collection("Screens")>
Public Class ImportSourceTests

    Public Sub New(Host As ScreenTests.ScreensHost)
    End Sub

    ''' <summary>
    ''' A Source Format typed that is not in the list (CSV) is refused with the step's message; the drop-down's button
    ''' opens its list of formats (each once), "Flat Text File (Delimited)" clicked in it is taken (the list closes) and shown, and
    ''' Next (a file named) goes on to the fields step, where Contacts clicked in the Data Source drop-down's list (opened by its button) is taken.
    ''' </summary>
    <Fact>
    Public Sub ImportDefinitionBuilder_SourceFormatPickedFromItsList()
        Dim Csv As String = Path.Combine(Path.GetTempPath(), "brivabex-source-" & Process.GetCurrentProcess().Id & ".csv")
        File.WriteAllText(Csv, "FirstName,LastName" & vbCrLf & "Edsger,Dijkstra" & vbCrLf)
        Dim Selection = ScreenTests.OpenScreen(Of FENSALIXImportDefinitionBuilderSelectionForm)("Import Definitions")
        Dim Definitions = ScreenTests.Grid(Selection, "grdImportDefinition")
        Dim Refused As String = Nothing, Formats As String = Nothing, Dropped As Boolean, Shown As String = Nothing, Reached As String = Nothing, Destination As Object = Nothing
        Try
            ScreenTests.Answer(Sub() Definitions.NewRecordCommand.Execute(Definitions),
                GetType(FENSALIXImportDefinitionBuilder), Sub(f)
                                                              Dim Builder = DirectCast(f, FENSALIXImportDefinitionBuilder)
                                                              Dim Combo = DirectCast(ExampleHostTests.Named(Builder, "cboImportSourceType"), Janus.Windows.GridEX.EditControls.MultiColumnCombo)
                                                              Try
                                                                  Combo.TextBox.Text = "CSV"
                                                                  Builder.NextStep()
                                                                  ScreenTests.Pump()
                                                                  Dim Message = Application.OpenForms.Cast(Of Form).Where(Function(m) m IsNot Builder AndAlso FENSALIXFormLibrary.GetAllChildControls(Of Control)(m, True).Any(Function(c) c.Text.Contains("Please select an import source type from the list."))).ToList()
                                                                  Refused = Builder.CurrentStep.StepName & " " & Message.Count
                                                                  Message.ForEach(Sub(m) m.Close())
                                                                  Combo.Controls.OfType(Of Button)().Single().PerformClick()
                                                                  ScreenTests.Pump()
                                                                  Dim List = Combo.DropDownList
                                                                  Formats = String.Join("|", List.Rows.Cast(Of DataGridViewRow).Select(Function(r) r.Cells.Cast(Of DataGridViewCell).Where(Function(c) c.Visible).Select(Function(c) Convert.ToString(c.Value)).FirstOrDefault()))
                                                                  Dim Row = List.Rows.Cast(Of DataGridViewRow).First(Function(r) r.Cells.Cast(Of DataGridViewCell).Any(Function(c) c.Visible AndAlso Convert.ToString(c.Value) = "Flat Text File (Delimited)"))
                                                                  Dim Box = List.GetRowDisplayRectangle(Row.Index, False)
                                                                  Dim At As New Drawing.Point(Box.X + 10, Box.Y + Box.Height \ 2)
                                                                  For Each Raise In {"OnMouseDown", "OnMouseUp", "OnMouseClick"}
                                                                      GetType(Control).GetMethod(Raise, Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(List, {New MouseEventArgs(MouseButtons.Left, 1, At.X, At.Y, 0)})
                                                                  Next
                                                                  ScreenTests.Pump()
                                                                  Dropped = Combo.DroppedDown
                                                                  Shown = Combo.Text
                                                                  ExampleHostTests.Named(ExampleHostTests.Named(Builder, "CccFileOptions_FileType1"), "txtFilename").Text = Csv
                                                                  Builder.NextStep()
                                                                  Reached = Builder.CurrentStep.StepName
                                                                  Dim Source = DirectCast(ExampleHostTests.Named(ExampleHostTests.Named(Builder, "ImportDataSourceDestinationPicker"), "cfcDataSourceID"), CCCField)
                                                                  Dim SourceCombo = DirectCast(Source.DataControl, Janus.Windows.GridEX.EditControls.MultiColumnCombo)
                                                                  SourceCombo.Controls.OfType(Of Button)().Single().PerformClick()
                                                                  ScreenTests.Pump()
                                                                  Dim SourceRow = SourceCombo.DropDownList.Rows.Cast(Of DataGridViewRow).First(Function(r) r.Cells.Cast(Of DataGridViewCell).Any(Function(c) c.Visible AndAlso Convert.ToString(c.Value) = "Contacts"))
                                                                  Dim SourceBox = SourceCombo.DropDownList.GetRowDisplayRectangle(SourceRow.Index, False)
                                                                  For Each Raise In {"OnMouseDown", "OnMouseUp", "OnMouseClick"}
                                                                      GetType(Control).GetMethod(Raise, Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(SourceCombo.DropDownList, {New MouseEventArgs(MouseButtons.Left, 1, SourceBox.X + 10, SourceBox.Y + SourceBox.Height \ 2, 0)})
                                                                  Next
                                                                  ScreenTests.Pump()
                                                                  Destination = Source.DataControl.Text
                                                              Finally
                                                                  Builder.ImportDefinition.RejectChanges()
                                                                  Builder.Close()
                                                              End Try
                                                          End Sub)
            Assert.Equal("Specify File/Database Import Options 1", Refused)
            Assert.Equal("Flat Text File (Delimited)|Flat Text File (Fixed Width)|Custom|Access|Excel|XML|OLEDB", Formats)
            Assert.False(Dropped)
            Assert.Equal("Flat Text File (Delimited)", Shown)
            Assert.Equal("Define File/Database Import Fields", Reached)
            Assert.Equal("Contacts", Destination)
        Finally
            Selection.Close()
            File.Delete(Csv)
        End Try
    End Sub

End Class
