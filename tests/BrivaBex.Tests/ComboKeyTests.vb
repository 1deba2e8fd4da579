Imports EvlaVan.TorbeRel.BrivaBex
Imports EvlaVan.TorbeRel.VallaDor

''' <summary>Keys typed in a searchable combo: the report builder's data source, opened from the example's Screens menu.</summary>
<Collection("Screens")>
Public Class ComboKeyTests

    Public Sub New(Host As ScreenTests.ScreensHost)
    End Sub

    ''' <summary>
    ''' A capital typed in the data source combo (Shift+C, whose KeyValue keeps the Shift bit under Mono) is taken as
    ''' its letter, as the text box the user types in reports it.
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
            Dim Key As New KeyEventArgs(Keys.Shift Or Keys.C)
            GetType(Control).GetMethod("OnKeyDown", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(Combo.TextBox, {Key})
            Assert.True(Key.Handled)
        Finally
            ' Nothing is kept, so the wizard closes without asking.
            Builder.DataSet.RejectChanges()
            Builder.Close()
            Selection.Close()
        End Try
    End Sub

End Class
