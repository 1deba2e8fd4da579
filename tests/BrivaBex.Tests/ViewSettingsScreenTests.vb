Imports EvlaVan.TorbeRel.BrivaBex

''' <summary>
''' View Settings, opened on the Contacts grid, worked as a user does: its Filters tab's cells clicked, then keys pressed,
''' each going to the control that has the focus; its Views tab clicked.
''' </summary>
<Collection("Screens")>
Public Class ViewSettingsScreenTests

    Public Sub New(Host As ScreenTests.ScreensHost)
    End Sub

    Private Shared Sub Send(c As Control, m As Message)
        GetType(Control).GetMethod("WndProc", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(c, {m})
    End Sub

    ''' <summary>A click on the cell of that column in that row: the grid takes the focus and the mouse's messages.</summary>
    Friend Shared Sub ClickCell(Grid As DataGridView, Row As Integer, Column As String)
        Dim Box = Grid.GetCellDisplayRectangle(Grid.Columns(Column).Index, Row, False)
        Dim At = New IntPtr(((Box.Y + Box.Height \ 2) << 16) Or (Box.X + Box.Width \ 3))
        Grid.Focus()
        Send(Grid, Message.Create(Grid.Handle, &H201, New IntPtr(1), At))
        Send(Grid, Message.Create(Grid.Handle, &H202, IntPtr.Zero, At))
        ScreenTests.Pump(100)
    End Sub

    ''' <summary>A key pressed: the focused control's key message, handled as the message loop does (its dialog keys first).</summary>
    Friend Shared Sub Press(Key As Keys)
        Dim Target = Application.OpenForms.Cast(Of Form).SelectMany(Function(f) FENSALIXFormLibrary.GetAllChildControls(Of Control)(f, True)).Last(Function(c) c.Focused)
        Dim KeyDown = Message.Create(Target.Handle, &H100, New IntPtr(Key), IntPtr.Zero)
        If Not Target.PreProcessMessage(KeyDown) Then Send(Target, KeyDown)
        ScreenTests.Pump(100)
    End Sub

    ''' <summary>Text typed: each letter's key goes to the focused control, then its character to the same control.</summary>
    Friend Shared Sub Type(Text As String)
        For Each Letter In Text
            Dim Target = Application.OpenForms.Cast(Of Form).SelectMany(Function(f) FENSALIXFormLibrary.GetAllChildControls(Of Control)(f, True)).Last(Function(c) c.Focused)
            Dim KeyDown = Message.Create(Target.Handle, &H100, New IntPtr(AscW(Char.ToUpperInvariant(Letter))), IntPtr.Zero)
            If Not Target.PreProcessMessage(KeyDown) Then Send(Target, KeyDown)
            Send(Target, Message.Create(Target.Handle, &H102, New IntPtr(AscW(Letter)), IntPtr.Zero))
            ScreenTests.Pump(50)
        Next
    End Sub

    ''' <summary>
    ''' The value cell of the City filter, taken with a click, with London typed: the cell keeps London once left (the
    ''' first letter's key began its editor, and the letter itself was lost: "ondon").
    ''' </summary>
    <Fact>
    Public Sub FilterValue_TypedInItsCellKeepsItsFirstLetter()
        Dim Grid = ScreenTests.OpenScreen(Of FENSALIXGenericMaintenanceListAndDetailsForm)(BrivaBexExample.MainForm.ExampleDataSourceName).grdList
        Dim Filters = FilterOnCity(Grid)
        Try
            ClickCell(Filters, 0, "Expression2")
            Type("London")
            ClickCell(Filters, 0, "Operator")
            Assert.Equal("London", Filters.Rows(0).Cells("Expression2").FormattedValue)
        Finally
            Filters.FindForm().Close()
            Grid.FindForm().Close()
        End Try
    End Sub

    ''' <summary>
    ''' London typed in the City filter's value cell, then Tab: the value's editor is left, the cell keeping London (the
    ''' grid moved its current cell and the editor stayed open, so a keyboard user could not leave it).
    ''' </summary>
    <Fact>
    Public Sub FilterValue_LeftWithTheTabKey()
        Dim Grid = ScreenTests.OpenScreen(Of FENSALIXGenericMaintenanceListAndDetailsForm)(BrivaBexExample.MainForm.ExampleDataSourceName).grdList
        Dim Filters = FilterOnCity(Grid)
        Try
            ClickCell(Filters, 0, "Expression2")
            Type("London")
            Press(Keys.Tab)
            Assert.True(Filters.ContainsFocus AndAlso Filters.Focused, "the grid has the focus again")
            Assert.Equal("London", Filters.Rows(0).Cells("Expression2").FormattedValue)
        Finally
            Filters.FindForm().Close()
            Grid.FindForm().Close()
        End Try
    End Sub

    ''' <summary>View Settings opened on the Contacts grid from its Commands.</summary>
    Private Shared Function OpenSettings(Grid As FENSALIXWinDataGrid) As FENSALIXDataViewSettings
        Grid.WaitForDataToLoad()
        Grid.ViewSettingsCommand.Execute(Grid)
        ScreenTests.Pump()
        Return Application.OpenForms.OfType(Of FENSALIXDataViewSettings).Single()
    End Function

    ''' <summary>A click on the tab of that caption in its tab strip.</summary>
    Private Shared Sub ClickTab(Settings As Form, Caption As String)
        Dim Page = FENSALIXFormLibrary.GetAllChildControls(Of TabPage)(Settings, True).Single(Function(p) p.Text = Caption)
        Dim Tabs = DirectCast(Page.Parent, TabControl)
        Dim Box = Tabs.GetTabRect(Tabs.TabPages.IndexOf(Page))
        Dim At = New IntPtr(((Box.Y + Box.Height \ 2) << 16) Or (Box.X + Box.Width \ 2))
        Send(Tabs, Message.Create(Tabs.Handle, &H201, New IntPtr(1), At))
        Send(Tabs, Message.Create(Tabs.Handle, &H202, IntPtr.Zero, At))
        ScreenTests.Pump()
    End Sub

    ''' <summary>
    ''' A view saved from View Settings is listed on the Views tab when View Settings is opened again, with no error (the
    ''' list's own view filtered on a name "greater than" nothing, which its check refuses: "'Value' cannot be blank").
    ''' </summary>
    <Fact>
    Public Sub ViewsTab_ListsTheSavedViewsWithNoError()
        Dim Grid = ScreenTests.OpenScreen(Of FENSALIXGenericMaintenanceListAndDetailsForm)(BrivaBexExample.MainForm.ExampleDataSourceName).grdList
        Dim Settings = OpenSettings(Grid)
        Settings.DataRow.DataViewName = "Views tab check"
        Settings.OKCommand.Execute(Settings)
        ScreenTests.Pump()
        Dim Errors = Application.OpenForms.OfType(Of FENSALIXExceptionMessage).Count()
        Settings = OpenSettings(Grid)
        Try
            ClickTab(Settings, "Views")
            Assert.Equal(Errors, Application.OpenForms.OfType(Of FENSALIXExceptionMessage).Count())
            Assert.Contains("Views tab check", ScreenTests.GridValues(Settings.grdSavedViews, "DataViewName"))
        Finally
            Settings.Close()
            Grid.FindForm().Close()
        End Try
    End Sub

    ''' <summary>The Filters tab of View Settings opened from the Contacts grid, City picked in its first row's column cell.</summary>
    Private Shared Function FilterOnCity(Grid As FENSALIXWinDataGrid) As Janus.Windows.GridEX.GridEX
        Dim Settings = OpenSettings(Grid)
        Dim FiltersTab = FENSALIXFormLibrary.GetAllChildControls(Of TabPage)(Settings, True).Single(Function(p) p.Text = "Filters")
        DirectCast(FiltersTab.Parent, TabControl).SelectedTab = FiltersTab
        ScreenTests.Pump()
        Dim Filters = DirectCast(ExampleHostTests.Named(Settings, "GridFilter"), Janus.Windows.GridEX.GridEX)
        Filters.CurrentCell = Filters.Rows(0).Cells("Expression1")
        Filters.BeginEdit(True)
        ScreenTests.Pump(100)
        Filters.Controls.Cast(Of Control).Last(Function(c) c.Visible AndAlso c.Bounds.IntersectsWith(Filters.GetCellDisplayRectangle(Filters.Columns("Expression1").Index, 0, False))).Text = "City"
        Return Filters
    End Function

    ''' <summary>
    ''' The operator cell clicked, F4 opens its list; Down moves to the next operator in the list and Enter takes it: the
    ''' cell shows "not equals", still the current cell (Mono's grid has no F4 and moved to the next row on Down).
    ''' </summary>
    <Fact>
    Public Sub FilterOperator_PickedFromItsListWithTheKeyboard()
        Dim Grid = ScreenTests.OpenScreen(Of FENSALIXGenericMaintenanceListAndDetailsForm)(BrivaBexExample.MainForm.ExampleDataSourceName).grdList
        Dim Filters = FilterOnCity(Grid)
        Try
            ClickCell(Filters, 0, "Operator")
            Press(Keys.F4)
            Dim Operators = TryCast(Filters.EditingControl, ComboBox)
            Assert.True(Operators IsNot Nothing AndAlso Operators.DroppedDown, "F4 opens the operator's list")
            Press(Keys.Down)
            Press(Keys.Enter)
            Assert.False(Operators.DroppedDown)
            Assert.Equal(0, Filters.CurrentCell.RowIndex)
            Assert.Equal("not equals", Filters.CurrentCell.EditedFormattedValue)
        Finally
            Filters.FindForm().Close()
            Grid.FindForm().Close()
        End Try
    End Sub

End Class
