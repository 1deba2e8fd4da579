Imports EvlaVan.TorbeRel.BrivaBex
Imports EvlaVan.TorbeRel.VallaDor

''' <summary>
''' Bulk Updates opened on the Contacts grid's City column, its update grid used as a user does: a cell clicked (its
''' edit begun), a value given in the editor shown over it, another cell taken; then Apply Update... and the question
''' answered.
''' </summary>
<Collection("Screens")>
Public Class BulkUpdateScreenTests

    Public Sub New(Host As ScreenTests.ScreensHost)
    End Sub

    ''' <summary>The update grid's cell clicked; gives back the editor shown over it.</summary>
    Private Shared Function BeginEdit(Grid As Janus.Windows.GridEX.GridEX, Column As String) As Control
        Grid.CurrentCell = Grid.Rows(0).Cells(Column)
        Grid.BeginEdit(True)
        ScreenTests.Pump(100)
        Return Grid.Controls.Cast(Of Control).Last(Function(c) c.Visible AndAlso c.Bounds.IntersectsWith(Grid.GetCellDisplayRectangle(Grid.Columns(Column).Index, 0, False)))
    End Function

    ''' <summary>The column cell (or another) taken, so the editor is left.</summary>
    Private Shared Sub Leave(Grid As Janus.Windows.GridEX.GridEX, Optional Column As String = "DBColumnName")
        Grid.CurrentCell = Grid.Rows(0).Cells(Column)
        Grid.Select()
        ScreenTests.Pump(100)
    End Sub

    ''' <summary>Bulk Updates opened on the Contacts grid with the City column selected; Act works its window.</summary>
    Private Shared Function BulkUpdate(Act As Action(Of FENSALIXActionDataUpdatesForm), ParamArray Answers As ExampleHostTests.Answer()) As Integer
        Dim Grid = ScreenTests.OpenScreen(Of FENSALIXGenericMaintenanceListAndDetailsForm)(BrivaBexExample.MainForm.ExampleDataSourceName).grdList
        Grid.WaitForDataToLoad()
        Grid.DataGrid.CurrentColumn = Grid.DataGrid.RootTable.Columns("City")
        Try
            Return ExampleHostTests.WithAnswers(Sub() Grid.BulkUpdatesCommand.Execute(Grid),
                {New ExampleHostTests.Answer(GetType(FENSALIXActionDataUpdatesForm), Sub(f)
                                                                                    Try
                                                                                        Act(DirectCast(f, FENSALIXActionDataUpdatesForm))
                                                                                    Finally
                                                                                        f.Close()
                                                                                    End Try
                                                                                End Sub)}.Concat(Answers).ToArray())
        Finally
            Grid.FindForm().Close()
        End Try
    End Function

    ''' <summary>
    ''' The value's kind shows by its caption (a new column's value is an SQL expression), and another kind clicked in
    ''' the list its cell's button opens shows by its caption.
    ''' </summary>
    <Fact>
    Public Sub TheValuesKindShowsItsCaptionAndAnotherIsPickedFromItsList()
        Dim Shown As New List(Of String)
        Dim Opened As Boolean
        Assert.Equal(0, BulkUpdate(Sub(Updates)
                                       Dim Cells = Updates.GridUpdateColumns
                                       Shown.Add(Cells.Rows(0).Cells("ValueExpressionType").FormattedValue)
                                       Dim Kinds = DirectCast(BeginEdit(Cells, "ValueExpressionType"), Janus.Windows.GridEX.EditControls.MultiColumnCombo)
                                       Kinds.Controls.OfType(Of Button)().Single().PerformClick()
                                       ScreenTests.Pump()
                                       Opened = Kinds.DroppedDown
                                       Dim List = Kinds.DropDownList
                                       Dim Box = List.GetRowDisplayRectangle(List.Rows.Cast(Of DataGridViewRow).First(Function(r) r.Cells.Cast(Of DataGridViewCell).Any(Function(c) c.Visible AndAlso Convert.ToString(c.Value) = "Value")).Index, False)
                                       For Each Raise In {"OnMouseDown", "OnMouseUp", "OnMouseClick"}
                                           GetType(Control).GetMethod(Raise, Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(List, {New MouseEventArgs(MouseButtons.Left, 1, Box.X + 10, Box.Y + Box.Height \ 2, 0)})
                                       Next
                                       Leave(Cells)
                                       Shown.Add(Cells.Rows(0).Cells("ValueExpressionType").FormattedValue)
                                   End Sub))
        Assert.Equal({"SQL Expression", "Value"}, Shown)
        Assert.True(Opened)
    End Sub

    ''' <summary>
    ''' The value cell clicked and XYZ typed, then Tab: the cell keeps XYZ (its first letter's key began the cell's editor,
    ''' a text box within a text box, and the letter itself was lost: "YZ").
    ''' </summary>
    <Fact>
    Public Sub AValueTypedInTheValueCellKeepsItsFirstLetter()
        Dim Typed As Object = Nothing
        Assert.Equal(0, BulkUpdate(Sub(Updates)
                                       ViewSettingsScreenTests.ClickCell(Updates.GridUpdateColumns, 0, "ValueExpression")
                                       ViewSettingsScreenTests.Type("XYZ")
                                       ViewSettingsScreenTests.Press(Keys.Tab)
                                       Typed = Updates.GridUpdateColumns.Rows(0).Cells("ValueExpression").Value
                                   End Sub))
        Assert.Equal("XYZ", Typed)
    End Sub

    ''' <summary>
    ''' XYZ typed in the value cell, then Escape: the cell's edit ends, its value as before, and Bulk Updates stays open
    ''' (the form's Cancel button had the key and closed it, losing its settings).
    ''' </summary>
    <Fact>
    Public Sub EscapeInTheValueCellEndsItsEditOnly()
        Dim Value As Object = Nothing
        Assert.Equal(0, BulkUpdate(Sub(Updates)
                                       ViewSettingsScreenTests.ClickCell(Updates.GridUpdateColumns, 0, "ValueExpression")
                                       ViewSettingsScreenTests.Type("XYZ")
                                       ViewSettingsScreenTests.Press(Keys.Escape)
                                       Assert.True(Updates.Visible, "Bulk Updates stays open")
                                       Assert.True(Updates.GridUpdateColumns.Focused, "the grid has the focus again, its editor left")
                                       Value = Updates.GridUpdateColumns.Rows(0).Cells("ValueExpression").Value
                                   End Sub))
        Assert.Equal("", Value)
    End Sub

    ''' <summary>
    ''' An SQL expression applied to All Visible Rows: the question counts every row and, answered Yes, each takes the
    ''' value the database works out for it.
    ''' </summary>
    <Fact>
    Public Sub AnSQLExpressionIsAppliedToAllVisibleRows()
        Dim Query = Function() CCCSQLUpgradeLibrary.ExecSQLDataTableCore("SELECT City FROM Contacts ORDER BY ContactID", FENSALIXDatabaseConnectInfo.MainSystemDatabaseDBInfo, "", Nothing).Rows.Cast(Of DataRow).Select(Function(r) Convert.ToString(r(0))).ToArray()
        Dim Before = Query()
        Dim Question As String = Nothing
        Assert.Equal(0, BulkUpdate(Sub(Updates)
                                       BeginEdit(Updates.GridUpdateColumns, "ValueExpression").Text = "CONCAT(City, '!')"
                                       Leave(Updates.GridUpdateColumns)
                                       Assert.True(Updates.optAllRows.Checked)
                                       Updates.btnApply.PerformClick()
                                   End Sub,
            New ExampleHostTests.Answer(GetType(FENSALIXCustomDialogMessage), Sub(f)
                                                                                  Question = ExampleHostTests.ShownText()
                                                                                  FENSALIXFormLibrary.GetAllChildControls(Of Button)(f, True).First(Function(b) b.Text = "&Yes").PerformClick()
                                                                              End Sub)))
        Dim After = Query()
        ' Put back, as the other tests expect.
        CCCSQLUpgradeLibrary.ExecSQLCore("UPDATE Contacts SET City = LEFT(City, CHAR_LENGTH(City) - 1) WHERE City LIKE '%!'", FENSALIXDatabaseConnectInfo.MainSystemDatabaseDBInfo, "", New FENSALIXBrokenRulesList, False)
        Assert.Contains(Before.Length & " row(s) will be updated", Question)
        Assert.Equal(Before.Select(Function(c) If(c = "", "", c & "!")), After)
    End Sub

    ''' <summary>
    ''' A saved filtered update that links to an existing view and update (so owns neither), opened from its tab's list,
    ''' shows its details and no error.
    ''' </summary>
    <Fact>
    Public Sub ASavedFilteredUpdateThatLinksOpensWithoutError()
        Dim DB = FENSALIXDatabaseConnectInfo.MainSystemDatabaseDBInfo
        CCCSQLUpgradeLibrary.ExecSQLCore("INSERT INTO _CCC_ActionWithFilter (ActionWithFilterID, ActionWithFilterName, ContainsFilters, ContainsUpdates, DataSourceID) SELECT UUID(), 'Linked', 0, 0, DataSourceID FROM _CCC_DataSource WHERE DataSourceName = 'Contacts'", DB, "", New FENSALIXBrokenRulesList, False)
        Dim Shown As String = Nothing
        Try
            Assert.Equal(0, BulkUpdate(Sub(Updates)
                                           DirectCast(ExampleHostTests.Named(Updates, "tabs"), Janus.Windows.UI.Tab.UITab).SelectedTab = DirectCast(ExampleHostTests.Named(Updates, "pagSavedFilteredUpdateDefinitions"), Janus.Windows.UI.Tab.UITabPage)
                                           Dim Saved = ScreenTests.Grid(Updates, "grdSavedFilteredUpdates")
                                           Saved.WaitForDataToLoad()
                                           Saved.ViewDetailsCommand.Execute(Saved)
                                           ScreenTests.Pump()
                                       End Sub,
                New ExampleHostTests.Answer(GetType(FENSALIXActionWithFilterDetailsForm), Sub(f)
                                                                                           Shown = ExampleHostTests.ShownText()
                                                                                           f.Close()
                                                                                       End Sub)))
        Finally
            CCCSQLUpgradeLibrary.ExecSQLCore("DELETE FROM _CCC_ActionWithFilter", DB, "", New FENSALIXBrokenRulesList, False)
        End Try
        Assert.Contains("Linked", Shown)
        Assert.DoesNotContain("Object reference not set", Shown)
    End Sub

    ''' <summary>
    ''' New on the saved filtered updates' tab (it failed as the filter grid had no columns), a name given, Filters and
    ''' Updates ticked, City equals London typed in the filter grid and City's update given: Save &amp; Close saves it with
    ''' its filter.
    ''' </summary>
    <Fact>
    Public Sub ANewFilteredUpdateIsSavedWithTheFilterTypedInIt()
        Dim DB = FENSALIXDatabaseConnectInfo.MainSystemDatabaseDBInfo
        Dim Saved As DataTable
        Dim Tab = Sub(f As Form, Page As String) DirectCast(ExampleHostTests.Named(f, "FensalixTab1"), Janus.Windows.UI.Tab.UITab).SelectedTab = DirectCast(ExampleHostTests.Named(f, Page), Janus.Windows.UI.Tab.UITabPage)
        Try
            Assert.Equal(0, BulkUpdate(Sub(Updates)
                                           DirectCast(ExampleHostTests.Named(Updates, "tabs"), Janus.Windows.UI.Tab.UITab).SelectedTab = DirectCast(ExampleHostTests.Named(Updates, "pagSavedFilteredUpdateDefinitions"), Janus.Windows.UI.Tab.UITabPage)
                                           Dim List = ScreenTests.Grid(Updates, "grdSavedFilteredUpdates")
                                           List.WaitForDataToLoad()
                                           List.NewRecordCommand.Execute(List)
                                           ScreenTests.Pump()
                                       End Sub,
                New ExampleHostTests.Answer(GetType(FENSALIXActionWithFilterDetailsForm), Sub(f)
                                                                                           Dim Details = DirectCast(f, FENSALIXActionWithFilterDetailsForm)
                                                                                           Details.DataRow.ActionWithFilterName = "London only"
                                                                                           For Each Tick In {"fldContainsFilters", "fldContainsUpdates"}
                                                                                               FENSALIXFormLibrary.GetAllChildControls(Of CheckBox)(ExampleHostTests.Named(Details, Tick), True).Single().Checked = True
                                                                                           Next
                                                                                           Tab(Details, "pagFilters")
                                                                                           Dim Filters = DirectCast(ExampleHostTests.Named(Details, "GridFilter"), Janus.Windows.GridEX.GridEX)
                                                                                           BeginEdit(Filters, "Expression1").Text = "City"
                                                                                           Leave(Filters, "Operator")
                                                                                           BeginEdit(Filters, "Expression2").Text = "London"
                                                                                           Leave(Filters, "Operator")
                                                                                           Tab(Details, "pagUpdates")
                                                                                           BeginEdit(Details.GridUpdateColumns, "DBColumnName").Text = "City"
                                                                                           Leave(Details.GridUpdateColumns)
                                                                                           BeginEdit(Details.GridUpdateColumns, "ValueExpression").Text = "'Paris'"
                                                                                           Leave(Details.GridUpdateColumns)
                                                                                           Details.OKCommand.Execute(Details)
                                                                                       End Sub)))
            Saved = CCCSQLUpgradeLibrary.ExecSQLDataTableCore("SELECT a.ActionWithFilterName, f.Expression1, f.Operator, f.Expression2 FROM _CCC_ActionWithFilter a JOIN _CCC_DataView_FilterExpression f ON f.DataViewID = a.DataViewID WHERE a.ContainsFilters = 1", DB, "", Nothing)
        Finally
            CCCSQLUpgradeLibrary.ExecSQLCore("DELETE FROM _CCC_ActionWithFilter", DB, "", New FENSALIXBrokenRulesList, False)
        End Try
        Assert.Equal({"London only", "City", "OperatorEquals", "London"}, Saved.Rows.Cast(Of DataRow).Single().ItemArray.Select(AddressOf Convert.ToString))
    End Sub

End Class
