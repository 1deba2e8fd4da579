Imports EvlaVan.TorbeRel.BrivaBex
Imports EvlaVan.TorbeRel.VallaDor

''' <summary>The builders' data source lists, opened by their drop-down buttons as a user opens them.</summary>
<Collection("Screens")>
Public Class DataSourceListTests

    Public Sub New(Host As ScreenTests.ScreensHost)
    End Sub

    ''' <summary>The import definition builder's fields step: its Data Source list, opened by its button, shows Contacts inside the list (not below its edge).</summary>
    <Fact>
    Public Sub ImportDefinitionBuilder_DataSourceListShowsContacts()
        Dim Selection = ScreenTests.OpenScreen(Of FENSALIXImportDefinitionBuilderSelectionForm)("Import Definitions")
        Dim Definitions = ScreenTests.Grid(Selection, "grdImportDefinition")
        Try
            Definitions.NewRecordCommand.Execute(Definitions)
            ScreenTests.Pump()
            Dim Builder = Application.OpenForms.OfType(Of FENSALIXImportDefinitionBuilder).Single()
            Try
                Builder.NextStep()
                Dim Field = DirectCast(ExampleHostTests.Named(ExampleHostTests.Named(Builder, "ImportDataSourceDestinationPicker"), "cfcDataSourceID"), CCCField)
                Dim Combo = DirectCast(Field.DataControl, Janus.Windows.GridEX.EditControls.MultiColumnCombo)
                Combo.Controls.OfType(Of Button)().Single().PerformClick()
                ScreenTests.Pump()
                Dim List = Combo.DropDownList
                Dim Row = List.Rows.Cast(Of DataGridViewRow).Single(Function(r) r.Cells.Cast(Of DataGridViewCell).Any(Function(c) c.Visible AndAlso Convert.ToString(c.FormattedValue) = "Contacts"))
                Dim Shown = List.Parent.RectangleToScreen(List.Parent.ClientRectangle)
                Assert.True(Shown.Contains(List.RectangleToScreen(List.GetRowDisplayRectangle(Row.Index, False))), "Contacts in view in the list " & Shown.ToString())
                Combo.DroppedDown = False
            Finally
                Builder.ImportDefinition.RejectChanges()
                Builder.Close()
            End Try
        Finally
            Selection.Close()
        End Try
    End Sub

    ''' <summary>The message builder's data source list, opened by its button, shows each data source by its caption, none blank, in their order.</summary>
    <Fact>
    Public Sub MessageBuilder_DataSourceListShowsCaptions()
        Dim Selection = ScreenTests.OpenScreen(Of CCCReportBuilderSelectionForm)("Report Builder")
        Dim Tabs = DirectCast(ExampleHostTests.Named(Selection, "tabReportType"), Janus.Windows.UI.Tab.UITab)
        Tabs.SelectedTab = Tabs.TabPages("pgMessage")
        ScreenTests.Pump()
        Dim Messages = ScreenTests.Grid(Selection, "grdMessages")
        Messages.NewRecordCommand.Execute(Messages)
        ScreenTests.Pump()
        Dim Builder = Application.OpenForms.OfType(Of FENSALIXMessageBuilder).Last()
        Try
            Builder.NextStep()
            ScreenTests.Pump()
            Dim Combo = DirectCast(ExampleHostTests.Named(Builder.CurrentStep, "cboDataSourceID"), FENSALIXMultiColumnComboSearchable)
            Combo.Controls.OfType(Of Button)().Single(Function(b) b.GetType() Is GetType(Button)).PerformClick()
            ScreenTests.Pump()
            Dim Grid = Application.OpenForms.OfType(Of FENSALIXMultiColumnComboSearchableList)().Single().Grid.DataGrid
            Dim Captions = Grid.Rows.Cast(Of DataGridViewRow).Select(Function(r) Convert.ToString(r.Cells.Cast(Of DataGridViewCell).First(Function(c) c.Visible).FormattedValue)).ToList()
            Assert.Contains("Contacts", Captions)
            Assert.DoesNotContain("", Captions)
            Assert.Equal(Captions.OrderBy(Function(c) c, StringComparer.CurrentCultureIgnoreCase), Captions)
        Finally
            Builder.DataSet.RejectChanges()
            Builder.Close()
            Selection.Close()
        End Try
    End Sub

End Class
