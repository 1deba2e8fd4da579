Imports System.IO
Imports EvlaVan.TorbeRel.BrivaBex
Imports EvlaVan.TorbeRel.VallaDor

''' <summary>The import definition builder's source format, picked from its drop-down list as the user picks it.</summary>
<Collection("Screens")>
Public Class ImportSourceTests

    Public Sub New(Host As ScreenTests.ScreensHost)
    End Sub

    ''' <summary>
    ''' The Source Format drop-down's button opens its list of formats; "Flat Text File (Delimited)" clicked in it is
    ''' taken (the list closes) and shown in the drop-down, and Next (a file named) goes on to the fields step.
    ''' </summary>
    <Fact>
    Public Sub ImportDefinitionBuilder_SourceFormatPickedFromItsList()
        Dim Csv As String = Path.Combine(Path.GetTempPath(), "brivabex-source-" & Process.GetCurrentProcess().Id & ".csv")
        File.WriteAllText(Csv, "FirstName,LastName" & vbCrLf & "Edsger,Dijkstra" & vbCrLf)
        Dim Selection = ScreenTests.OpenScreen(Of FENSALIXImportDefinitionBuilderSelectionForm)("Import Definitions")
        Dim Definitions = ScreenTests.Grid(Selection, "grdImportDefinition")
        Dim Dropped As Boolean, Shown As String = Nothing, Reached As String = Nothing
        Try
            ScreenTests.Answer(Sub() Definitions.NewRecordCommand.Execute(Definitions),
                GetType(FENSALIXImportDefinitionBuilder), Sub(f)
                                                              Dim Builder = DirectCast(f, FENSALIXImportDefinitionBuilder)
                                                              Dim Combo = DirectCast(ExampleHostTests.Named(Builder, "cboImportSourceType"), Janus.Windows.GridEX.EditControls.MultiColumnCombo)
                                                              Try
                                                                  Combo.Controls.OfType(Of Button)().Single().PerformClick()
                                                                  ScreenTests.Pump()
                                                                  Dim List = Combo.DropDownList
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
                                                              Finally
                                                                  Builder.ImportDefinition.RejectChanges()
                                                                  Builder.Close()
                                                              End Try
                                                          End Sub)
            Assert.False(Dropped)
            Assert.Equal("Flat Text File (Delimited)", Shown)
            Assert.Equal("Define File/Database Import Fields", Reached)
        Finally
            Selection.Close()
            File.Delete(Csv)
        End Try
    End Sub

End Class
