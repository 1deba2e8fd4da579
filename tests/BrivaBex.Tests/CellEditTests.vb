Imports EvlaVan.TorbeRel.BrivaBex
Imports EvlaVan.TorbeRel.VallaDor

''' <summary>
''' Cells edited through their own editor (a Janus grid's custom edit) on the Contacts grid's forms, as a user does it:
''' the cell clicked (its edit begun), a value given in the editor shown over it, then another cell taken (the editor left).
''' </summary>
<Collection("Screens")>
Public Class CellEditTests

    Public Sub New(Host As ScreenTests.ScreensHost)
    End Sub

    ''' <summary>A click on the cell of that column in that row: the grid's current cell, its edit begun; gives back the editor shown.</summary>
    Private Shared Function BeginEdit(Grid As Janus.Windows.GridEX.GridEX, Row As Integer, Column As String) As Control
        Grid.CurrentCell = Grid.Rows(Row).Cells(Column)
        Grid.BeginEdit(True)
        ScreenTests.Pump(100)
        Return Grid.Controls.Cast(Of Control).Last(Function(c) c.Visible AndAlso c.Bounds.IntersectsWith(Grid.GetCellDisplayRectangle(Grid.Columns(Column).Index, Row, False)))
    End Function

    ''' <summary>The next cell taken: the grid's current cell moves there and the grid has the focus, so the editor is left.</summary>
    Private Shared Sub MoveTo(Grid As Janus.Windows.GridEX.GridEX, Row As Integer, Column As String)
        Grid.CurrentCell = Grid.Rows(Row).Cells(Column)
        Grid.Select()
        ScreenTests.Pump(100)
    End Sub

    ''' <summary>
    ''' View Settings' Filters tab: City picked in the new filter row's column cell, London typed in its value cell, the
    ''' view saved, and the grid shows only the London contacts.
    ''' </summary>
    <Fact>
    Public Sub ViewSettings_AFilterTypedInTheFilterGridLimitsTheGridsRows()
        Dim Grid = ScreenTests.OpenScreen(Of FENSALIXGenericMaintenanceListAndDetailsForm)(BrivaBexExample.MainForm.ExampleDataSourceName).grdList
        Grid.WaitForDataToLoad()
        Grid.ViewSettingsCommand.Execute(Grid)
        ScreenTests.Pump()
        Dim Settings = Application.OpenForms.OfType(Of FENSALIXDataViewSettings).Single()
        Settings.DataRow.DataViewName = "London contacts typed"
        Dim FiltersTab = FENSALIXFormLibrary.GetAllChildControls(Of TabPage)(Settings, True).Single(Function(p) p.Text = "Filters")
        DirectCast(FiltersTab.Parent, TabControl).SelectedTab = FiltersTab
        Dim Filters = DirectCast(ExampleHostTests.Named(Settings, "GridFilter"), Janus.Windows.GridEX.GridEX)
        Dim Column = BeginEdit(Filters, 0, "Expression1")
        Column.Text = "City"
        MoveTo(Filters, 0, "Operator")
        Dim Value = BeginEdit(Filters, 0, "Expression2")
        Value.Text = "London"
        MoveTo(Filters, 0, "Operator")
        Settings.OKCommand.Execute(Settings)
        ScreenTests.Pump()
        Assert.Equal({"Berners-Lee", "Lovelace"}, ScreenTests.GridValues(Grid, "LastName").OrderBy(Function(n) n).ToArray())
        Grid.FindForm().Close()
    End Sub

    ''' <summary>
    ''' View Settings' Filters tab: City picked in the new filter row's column cell, "not equals" picked from its operator
    ''' cell's list, London typed in its value cell, the view saved, and the grid shows the contacts of another city (one
    ''' with no city is left out, as "not equals" leaves out blanks).
    ''' </summary>
    <Fact>
    Public Sub ViewSettings_AnOperatorPickedInTheFilterGridFiltersByIt()
        Dim Grid = ScreenTests.OpenScreen(Of FENSALIXGenericMaintenanceListAndDetailsForm)(BrivaBexExample.MainForm.ExampleDataSourceName).grdList
        Grid.WaitForDataToLoad()
        Grid.ViewSettingsCommand.Execute(Grid)
        ScreenTests.Pump()
        Dim Settings = Application.OpenForms.OfType(Of FENSALIXDataViewSettings).Single()
        Settings.DataRow.DataViewName = "Not London contacts picked"
        Dim FiltersTab = FENSALIXFormLibrary.GetAllChildControls(Of TabPage)(Settings, True).Single(Function(p) p.Text = "Filters")
        DirectCast(FiltersTab.Parent, TabControl).SelectedTab = FiltersTab
        Dim Filters = DirectCast(ExampleHostTests.Named(Settings, "GridFilter"), Janus.Windows.GridEX.GridEX)
        BeginEdit(Filters, 0, "Expression1").Text = "City"
        MoveTo(Filters, 0, "Operator")
        BeginEdit(Filters, 0, "Operator")
        Dim Operators = DirectCast(Filters.EditingControl, ComboBox)
        Operators.SelectedIndex = Operators.FindStringExact("not equals")
        MoveTo(Filters, 0, "Expression1")
        BeginEdit(Filters, 0, "Expression2").Text = "London"
        MoveTo(Filters, 0, "Operator")
        Assert.Equal("not equals", Filters.Rows(0).Cells("Operator").FormattedValue)
        Settings.OKCommand.Execute(Settings)
        ScreenTests.Pump()
        Assert.Equal({"Hopper", "Turing"}, ScreenTests.GridValues(Grid, "LastName").OrderBy(Function(n) n).ToArray())
        Grid.FindForm().Close()
    End Sub

    ''' <summary>
    ''' Bulk Updates on a contact's City cell: the value typed in the column's value cell and applied to the selected row
    ''' (confirmed) is saved for that row only, and the message says so.
    ''' </summary>
    <Fact>
    Public Sub BulkUpdate_AValueTypedInItsCellIsAppliedToTheSelectedRow()
        Dim Grid = ScreenTests.OpenScreen(Of FENSALIXGenericMaintenanceListAndDetailsForm)(BrivaBexExample.MainForm.ExampleDataSourceName).grdList
        Grid.WaitForDataToLoad()
        Grid.FindRow(Grid.DataTable.Rows.Cast(Of DataRow).Single(Function(r) CStr(r("LastName")) = "Turing"), True)
        Grid.DataGrid.CurrentColumn = Grid.DataGrid.RootTable.Columns("City")
        Dim Success As String = Nothing
        Assert.Equal(0, ExampleHostTests.WithAnswers(Sub() Grid.BulkUpdatesCommand.Execute(Grid),
            New ExampleHostTests.Answer(GetType(FENSALIXActionDataUpdatesForm), Sub(f)
                                                                               Dim Updates = DirectCast(f, FENSALIXActionDataUpdatesForm)
                                                                               Dim Value = BeginEdit(Updates.GridUpdateColumns, 0, "ValueExpression")
                                                                               Value.Text = "'Leeds'"
                                                                               MoveTo(Updates.GridUpdateColumns, 0, "DBColumnName")
                                                                               Updates.optSelectedRows.Checked = True
                                                                               Updates.btnApply.PerformClick()
                                                                               Success = ExampleHostTests.ShownText()
                                                                               f.Close()
                                                                           End Sub),
            New ExampleHostTests.Answer(GetType(FENSALIXCustomDialogMessage), Sub(f) FENSALIXFormLibrary.GetAllChildControls(Of Button)(f, True).First(Function(b) b.Text = "&Yes").PerformClick())))
        Dim Cities = CCCSQLUpgradeLibrary.ExecSQLDataTableCore("SELECT LastName, City FROM Contacts WHERE City IS NOT NULL", FENSALIXDatabaseConnectInfo.MainSystemDatabaseDBInfo, "", Nothing).Rows.Cast(Of DataRow).ToDictionary(Function(r) CStr(r(0)), Function(r) CStr(r(1)))
        ' Put back, as the other tests expect.
        CCCSQLUpgradeLibrary.ExecSQLCore("UPDATE Contacts SET City='Manchester' WHERE LastName='Turing'", FENSALIXDatabaseConnectInfo.MainSystemDatabaseDBInfo, "", New FENSALIXBrokenRulesList, False)
        Grid.FindForm().Close()
        Assert.Equal("Leeds", Cities("Turing"))
        Assert.Equal("London", Cities("Lovelace"))
        Assert.Contains("Successfully updated 1 values in 1 rows.", Success)
    End Sub

    ''' <summary>
    ''' The editor a value cell shows for a date and time with seconds (a task's TaskExpires) and for a time with seconds is
    ''' a date editor, as for a plain date and time or time (there was none, and the cell's edit failed).
    ''' </summary>
    <Fact>
    Public Sub ADateOrTimeWithSecondsValueIsEditedInADateEditor()
        For Each Kind In {FENSALIXFieldType.DateTimeWithSeconds, FENSALIXFieldType.TimeWithSeconds}
            Dim Editor = CCCFieldFactory.CreateEditControl("TaskExpires", Kind, Nothing, "", "", "", 0, "", Nothing, Nothing, "", Nothing, Nothing, Nothing, Nothing, Nothing)
            Assert.Equal("datTaskExpires", Editor?.Name)
        Next
    End Sub

End Class
