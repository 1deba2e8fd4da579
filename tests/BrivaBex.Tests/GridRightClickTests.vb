Imports System.Runtime.InteropServices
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
    Friend Shared Sub Send(c As Control, Msg As Integer, WParam As Integer, At As Drawing.Point)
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

    <DllImport("libX11.so.6")> Private Shared Function XOpenDisplay(Name As IntPtr) As IntPtr
    End Function
    <DllImport("libX11.so.6")> Private Shared Function XKeysymToKeycode(Display As IntPtr, Keysym As IntPtr) As Byte
    End Function
    <DllImport("libX11.so.6")> Private Shared Function XFlush(Display As IntPtr) As Integer
    End Function
    <DllImport("libXtst.so.6")> Private Shared Function XTestFakeKeyEvent(Display As IntPtr, Keycode As UInteger, Press As Boolean, Delay As IntPtr) As Integer
    End Function
    Private Shared ReadOnly Display As IntPtr = XOpenDisplay(IntPtr.Zero)

    ''' <summary>The user's Ctrl key pressed or let go on the display (through the X server's test extension), whose state Mono's grid reads.</summary>
    Private Shared Sub Ctrl(Press As Boolean)
        XTestFakeKeyEvent(Display, XKeysymToKeycode(Display, New IntPtr(&HFFE3)), Press, IntPtr.Zero)
        XFlush(Display)
        ScreenTests.Pump(100)
    End Sub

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

    ''' <summary>Turing clicked, then Lovelace clicked with Ctrl held: both rows are selected.</summary>
    <Fact>
    Public Sub CtrlClick_AddsTheRowToTheSelection()
        Send(Grid.DataGrid, &H201, 1, Cell("Turing"))
        Send(Grid.DataGrid, &H202, 0, Cell("Turing"))
        Ctrl(True)
        Try
            Send(Grid.DataGrid, &H201, 9, Cell("Lovelace"))
            Send(Grid.DataGrid, &H202, 8, Cell("Lovelace"))
        Finally
            Ctrl(False)
        End Try
        Assert.Equal({"Lovelace", "Turing"}, Grid.SelectedRows.Select(Function(r) Convert.ToString(r("LastName"))).OrderBy(Function(n) n).ToArray())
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
