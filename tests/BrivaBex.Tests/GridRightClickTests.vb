Imports EvlaVan.TorbeRel.BrivaBex

''' <summary>
''' The Contacts grid's right-click menu as a user meets it with more than one row: a right-click on a selected row
''' keeps the rows selected, the menu closes on a click outside it once its Commands submenu was shown, and that
''' submenu opens beside the menu where there is no room on its right.
''' </summary>
<Collection("Screens")>
Public Class GridRightClickTests
    Implements IDisposable

    Private ReadOnly Grid As FENSALIXWinDataGrid

    Public Sub New(Host As ScreenTests.ScreensHost)
        Grid = ScreenTests.OpenScreen(Of FENSALIXGenericMaintenanceListAndDetailsForm)(BrivaBexExample.MainForm.ExampleDataSourceName).grdList
        Grid.WaitForDataToLoad()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        If Grid.ContextMenuStrip IsNot Nothing Then Grid.ContextMenuStrip.Close()
        Grid.FindForm().Close()
        ScreenTests.Pump()
    End Sub

    ''' <summary>A window system message at a point of the control (the mouse there), filtered and handled as the message loop hands it on.</summary>
    Private Shared Sub Send(c As Control, Msg As Integer, WParam As Integer, At As Drawing.Point)
        Cursor.Position = c.PointToScreen(At)
        Dim m = Message.Create(c.Handle, Msg, New IntPtr(WParam), New IntPtr((At.Y << 16) Or (At.X And &HFFFF)))
        If Not Application.FilterMessage(m) Then GetType(Control).GetMethod("WndProc", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(c, {m})
        ScreenTests.Pump(100)
    End Sub

    ''' <summary>The user's right-click at that point of the grid's cells; the menu it opens.</summary>
    Private Function RightClick(At As Drawing.Point) As ContextMenuStrip
        Send(Grid.DataGrid, &H204, 2, At)
        Send(Grid.DataGrid, &H205, 0, At)
        Assert.True(Grid.ContextMenuStrip.Visible, "the menu is shown")
        Return Grid.ContextMenuStrip
    End Function

    Private Function Cell(LastName As String) As Drawing.Point
        Dim Cells = Grid.DataGrid
        Dim Row = Cells.Rows.Cast(Of DataGridViewRow).First(Function(r) Convert.ToString(r.Cells("LastName").Value) = LastName)
        Dim Box = Cells.GetCellDisplayRectangle(Row.Cells("City").ColumnIndex, Row.Index, False)
        Return New Drawing.Point(Box.X + Box.Width \ 2, Box.Y + Box.Height \ 2)
    End Function

    Private Shared Function Item(Menu As ToolStrip, Text As String) As ToolStripMenuItem
        Return Menu.Items.OfType(Of ToolStripMenuItem).Single(Function(i) i.Text = Text)
    End Function

    ''' <summary>
    ''' All rows selected (the menu's Select All), a right-click on Turing to reach Commands for them leaves them all
    ''' selected.
    ''' </summary>
    <Fact>
    Public Sub RightClick_OnASelectedRowKeepsTheRowsSelected()
        Item(RightClick(Cell("Turing")), "Select All").PerformClick()
        ScreenTests.Pump()
        Dim All = Grid.SelectedRows.Select(Function(r) Convert.ToString(r("LastName"))).ToArray()
        Assert.True(All.Length > 1, "Select All selects every row")
        RightClick(Cell("Turing"))
        Assert.Equal(All, Grid.SelectedRows.Select(Function(r) Convert.ToString(r("LastName"))).ToArray())
    End Sub

    ''' <summary>Commands shown and left (the mouse on to Find), a click on the grid outside the menu closes it.</summary>
    <Fact>
    Public Sub RightClickMenu_ClosesOnAClickOutsideItOnceItsSubmenuWasShown()
        Dim Menu = RightClick(Cell("Turing"))
        Dim Commands = Item(Menu, "Commands")
        Commands.ShowDropDown()
        ScreenTests.Pump()
        Commands.HideDropDown()
        Dim Outside As New Drawing.Point(Grid.DataGrid.Width \ 2, Grid.DataGrid.Height - 20)
        Send(Grid.DataGrid, &H201, 1, Outside)
        Send(Grid.DataGrid, &H202, 0, Outside)
        Assert.False(Menu.Visible, "the menu is closed")
    End Sub

    ''' <summary>Right-clicked near the screen's right edge, the menu's Commands submenu opens on the menu's left.</summary>
    <Fact>
    Public Sub RightClickMenu_SubmenuOpensBesideTheMenuWithNoRoomOnItsRight()
        Dim Near = Grid.DataGrid.PointToClient(New Drawing.Point(Screen.FromControl(Grid).Bounds.Right - 300, 0))
        Dim Menu = RightClick(New Drawing.Point(Near.X, Cell("Turing").Y))
        Dim Commands = Item(Menu, "Commands")
        Commands.ShowDropDown()
        ScreenTests.Pump()
        Assert.True(Commands.DropDown.Right <= Menu.Left, "the submenu " & Commands.DropDown.Bounds.ToString() & " is beside the menu " & Menu.Bounds.ToString())
    End Sub

End Class
