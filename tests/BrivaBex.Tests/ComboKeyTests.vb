Imports EvlaVan.TorbeRel.BrivaBex
Imports EvlaVan.TorbeRel.VallaDor

''' <summary>Keys typed in a searchable combo: the report builder's data source, opened from the example's Screens menu.</summary>
<Collection("Screens")>
Public Class ComboKeyTests

    Public Sub New(Host As ScreenTests.ScreensHost)
    End Sub

    ''' <summary>
    ''' A capital typed in the data source combo (Shift+C, whose KeyValue keeps the Shift bit under Mono) is taken as
    ''' its letter, as the text box the user types in reports it; the list it opens shows the captions readable.
    ''' </summary>
    <Fact>
    Public Sub DataSourceCombo_TakesAShiftedLetter()
        Dim Selection = ScreenTests.OpenScreen(Of CCCReportBuilderSelectionForm)("Report Builder")
        Dim Reports = ScreenTests.Grid(Selection, "grdReports")
        Reports.NewRecordCommand.Execute(Reports)
        ScreenTests.Pump()
        Dim Builder = Application.OpenForms.OfType(Of FENSALIXReportBuilder).Last()
        Try
            DirectCast(ExampleHostTests.Named(Builder.CurrentStep, "chkPaper"), CheckBox).Checked = True
            Builder.NextStep()
            ScreenTests.Pump()
            Dim Combo = DirectCast(ExampleHostTests.Named(Builder.CurrentStep, "cboDataSourceID"), FENSALIXMultiColumnComboSearchable)
            Dim KeyDown = GetType(Control).GetMethod("OnKeyDown", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
            Dim Key As New KeyEventArgs(Keys.Shift Or Keys.C)
            KeyDown.Invoke(Combo.TextBox, {Key})
            Assert.True(Key.Handled)
            ' Ctrl+Down opens the whole list: as wide as the combo, or its columns where wider (and a scroll bar), it shows the data sources'
            ' captions wide enough to read, with the database and IsFixed, not every column of the data source list.
            KeyDown.Invoke(Combo.TextBox, {New KeyEventArgs(Keys.Control Or Keys.Down)})
            ScreenTests.Pump()
            Dim List = Application.OpenForms.OfType(Of FENSALIXMultiColumnComboSearchableList)().Single()
            Dim Shown = List.Grid.DataGrid.RootTable.Columns.Cast(Of Janus.Windows.GridEX.GridEXColumn)().Where(Function(c) c.Visible).ToList()
            Assert.InRange(List.Width, Combo.Width, Math.Max(Combo.Width, Shown.Sum(Function(c) c.Width)) + 40)
            Assert.Equal({"Caption", "Database Name (Logical)", "IsFixed"}, Shown.Select(Function(c) c.Caption))
            Assert.InRange(Shown(0).Width, 200, List.Width)
        Finally
            ' Nothing is kept, so the wizard closes without asking.
            Builder.DataSet.RejectChanges()
            Builder.Close()
            Selection.Close()
        End Try
    End Sub

End Class
