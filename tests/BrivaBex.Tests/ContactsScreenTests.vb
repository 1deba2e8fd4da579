Imports System.IO
Imports EvlaVan.TorbeRel.BrivaBex
Imports EvlaVan.TorbeRel.VallaDor

''' <summary>
''' The example's Contacts screen as a user works it with the mouse: the grid's right-click menu, a contact's
''' attachments and notes on the main form's panel, and the details form's Previous button.
''' </summary>
<Collection("Screens")>
Public Class ContactsScreenTests
    Implements IDisposable

    Public Sub New(Host As ScreenTests.ScreensHost)
    End Sub

    ''' <summary>The panel area is closed again, as the other screen tests find it.</summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        ScreenTests.ScreensHost.Main.PanelIsOpen = False
        ScreenTests.Pump()
    End Sub

    ''' <summary>A mouse message at a point of the control, handled as the window system delivers it.</summary>
    Private Shared Sub Mouse(c As Control, Msg As Integer, Buttons As Integer, At As Drawing.Point)
        Dim m = Message.Create(c.Handle, Msg, New IntPtr(Buttons), New IntPtr((At.Y << 16) Or (At.X And &HFFFF)))
        GetType(Control).GetMethod("WndProc", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(c, {m})
        ScreenTests.Pump(100)
    End Sub

    Private Shared Sub LeftClick(c As Control, At As Drawing.Point)
        Mouse(c, &H201, 1, At)
        Mouse(c, &H202, 0, At)
    End Sub

    ''' <summary>The user's clicks on the main form's panel: its tab strip scrolled with its left or right arrow until the tab shows, and the tab.</summary>
    Friend Shared Sub ClickPanelTab(Caption As String)
        Dim Tabs = FENSALIXFormLibrary.GetAllChildControls(Of TabControl)(ScreenTests.ScreensHost.Main.pnlMain, True).First(Function(t) t.Visible)
        Dim Page = Tabs.TabPages.Cast(Of TabPage).Single(Function(p) p.Text.StartsWith(Caption))
        For Scroll As Integer = 1 To 20
            If Tabs.GetTabRect(Tabs.TabPages.IndexOf(Page)).X >= 0 Then Exit For
            LeftClick(Tabs, New Drawing.Point(Tabs.Width - 25, 10))
        Next
        For Scroll As Integer = 1 To 20
            If Tabs.GetTabRect(Tabs.TabPages.IndexOf(Page)).X < Tabs.Width - 60 Then Exit For
            LeftClick(Tabs, New Drawing.Point(Tabs.Width - 8, 10))
        Next
        Dim Tab = Tabs.GetTabRect(Tabs.TabPages.IndexOf(Page))
        LeftClick(Tabs, New Drawing.Point(Tab.X + 10, Tab.Y + Tab.Height \ 2))
        ScreenTests.Pump()
    End Sub

    ''' <summary>The Contacts grid, loaded, with the row showing that last name clicked.</summary>
    Private Shared Function ContactsGrid(LastName As String) As FENSALIXWinDataGrid
        Dim Grid = ScreenTests.OpenScreen(Of FENSALIXGenericMaintenanceListAndDetailsForm)(BrivaBexExample.MainForm.ExampleDataSourceName).grdList
        Grid.WaitForDataToLoad()
        ScreenTests.Click(Grid, "LastName", LastName)
        Return Grid
    End Function

    ''' <summary>
    ''' A right-click on a Contacts cell opens the grid's menu where the mouse is; its Commands offer Default Report and
    ''' the Data Source Manager, and its Export to Excel writes the rows to the workbook named in the save dialog.
    ''' </summary>
    <Fact>
    Public Sub GridMenu_OpensWhereRightClickedAndExportsToTheNamedWorkbook()
        Dim Grid = ContactsGrid("Turing")
        Dim Cells = Grid.DataGrid
        Dim Row = Cells.Rows.Cast(Of DataGridViewRow).First(Function(r) Convert.ToString(r.Cells("LastName").Value) = "Turing")
        Dim Box = Cells.GetCellDisplayRectangle(Row.Cells("City").ColumnIndex, Row.Index, False)
        Dim At As New Drawing.Point(Box.X + Box.Width \ 2, Box.Y + Box.Height \ 2)
        Cursor.Position = Cells.PointToScreen(At)
        Mouse(Cells, &H204, 2, At)
        Mouse(Cells, &H205, 0, At)
        Dim Menu = Grid.ContextMenuStrip
        Assert.True(Menu IsNot Nothing AndAlso Menu.Visible, "the menu is shown")
        Assert.Equal(Cells.PointToScreen(At), Menu.Bounds.Location)
        Dim Commands = Menu.Items.OfType(Of ToolStripMenuItem).Single(Function(i) i.Text = "Commands")
        Commands.ShowDropDown()
        Dim Offered = Commands.DropDownItems.OfType(Of ToolStripMenuItem).Where(Function(i) i.Available AndAlso i.Enabled).Select(Function(i) i.Text).ToList()
        Assert.Contains("Default Report", Offered)
        Assert.Contains("Data Source Manager...", Offered)

        Dim Workbook As String = Path.Combine(Path.GetTempPath(), "brivabex-grid-menu-contacts.xlsx")
        File.Delete(Workbook)
        ScreenTests.Answer(Sub() Commands.DropDownItems.OfType(Of ToolStripMenuItem).Single(Function(i) i.Text = "Export to Excel...").PerformClick(), GetType(Form),
                           Sub(f)
                               FENSALIXFormLibrary.GetAllChildControls(Of ComboBox)(f, True).Single(Function(c) c.Text = "Contacts.xlsx").Text = Workbook
                               FENSALIXFormLibrary.GetAllChildControls(Of Button)(f, True).Single(Function(b) b.Text = "Save").PerformClick()
                           End Sub)
        Grid.FindForm().Close()
        Using Zip As New IO.Compression.ZipArchive(File.OpenRead(Workbook))
            Using Reader As New StreamReader(Zip.GetEntry("xl/sharedStrings.xml").Open())
                Dim Strings As String = Reader.ReadToEnd()
                Assert.Contains("<t>Lovelace</t>", Strings)
                Assert.Contains("<t>Turing</t>", Strings)
            End Using
        End Using
    End Sub

    ''' <summary>
    ''' On an open contact, the user clicks the main form's panel (its tab strip, scrolled with its arrow to the
    ''' Attachments tab) and that tab; a file added there is listed.
    ''' </summary>
    <Fact>
    Public Sub Attachments_AFileAddedOnAnOpenContactIsListed()
        Dim Minutes As String = Path.Combine(Path.GetTempPath(), "brivabex-contact-minutes.txt")
        File.WriteAllText(Minutes, "Minutes of the meeting")
        Dim Grid = ContactsGrid("Turing")
        Grid.ViewDetailsCommand.Execute(Grid)
        ScreenTests.Pump(600)

        ClickPanelTab("Attachments")
        Dim Attachments = FENSALIXFormLibrary.GetAllChildControls(Of FENSALIXAttachmentContextPanel)(ScreenTests.ScreensHost.Main, True).Single()
        Dim Shown As New List(Of String)
        Try
            ScreenTests.Answer(Sub() Attachments.AddCommand.Execute(Attachments), GetType(FENSALIXNewAttachmentForm),
                               Sub(f)
                                   DirectCast(ExampleHostTests.Named(f, "optLocal"), Janus.Windows.EditControls.UIRadioButton).Checked = True
                                   ExampleHostTests.Named(f, "txtLocalFilename").Text = Minutes
                                   ExampleHostTests.Named(f, "txtCaption").Text = "Minutes for Alan"
                                   DirectCast(ExampleHostTests.Named(f, "btnOK"), Button).PerformClick()
                               End Sub)
            ScreenTests.Pump()
            Shown = Attachments.ListViewAttachments.Items.Cast(Of ListViewItem).Select(Function(i) i.Text).ToList()
        Finally
            Grid.FindForm().Close()
            CCCSQLUpgradeLibrary.ExecSQLCore("DELETE FROM _CCC_RecordAttachment", FENSALIXDatabaseConnectInfo.MainSystemDatabaseDBInfo, "", New FENSALIXBrokenRulesList, False)
        End Try
        Assert.Contains("Minutes for Alan", Shown)
    End Sub

    ''' <summary>
    ''' A contact with two notes: on the panel's Notes tab, its Maintain tab lists them under a count of 2 rows; after
    ''' Previous on the details form it lists the previous contact's (none).
    ''' </summary>
    <Fact>
    Public Sub NotesMaintain_CountsAndFollowsTheContactsNotes()
        Dim Grid = ContactsGrid("Hopper")
        For Each Note In {"Phoned about the parcel", "Parcel arrived"}
            FENSALIX_NoteDataTable.AddNewNote(Note, False, False, Grid.SelectedRow, Nothing, Nothing, False, Nothing, False, Nothing, Nothing)
        Next
        Dim Rows, PreviousRows As Integer, Count As String
        Try
            Grid.ViewDetailsCommand.Execute(Grid)
            ScreenTests.Pump(600)
            ClickPanelTab("Notes")
            Dim Notes = FENSALIXFormLibrary.GetAllChildControls(Of FENSALIXNoteList)(ScreenTests.ScreensHost.Main, True).Single()
            Dim Pages = FENSALIXFormLibrary.GetAllChildControls(Of TabControl)(Notes, True).Single(Function(t) t.TabPages.Cast(Of TabPage).Any(Function(p) p.Text = "Maintain"))
            Dim Tab = Pages.GetTabRect(Pages.TabPages.Cast(Of TabPage).ToList().FindIndex(Function(p) p.Text = "Maintain"))
            LeftClick(Pages, New Drawing.Point(Tab.X + Tab.Width \ 2, Tab.Y + Tab.Height \ 2))
            ScreenTests.Pump()
            Rows = ScreenTests.GridValues(Notes.grdNotes, "Note").Count
            Count = ExampleHostTests.Named(Notes.grdNotes.DataViewPickerControl, "lblDataFiltered").Text
            DirectCast(Application.OpenForms.OfType(Of FENSALIXGenericMaintenanceDetailsForm).Single().DetailsToolbar.PreviousRecordButton, Button).PerformClick()
            ScreenTests.Pump(1000)
            PreviousRows = ScreenTests.GridValues(Notes.grdNotes, "Note").Count
        Finally
            Grid.FindForm().Close()
            CCCSQLUpgradeLibrary.ExecSQLCore("DELETE FROM _CCC_Note", FENSALIXDatabaseConnectInfo.MainSystemDatabaseDBInfo, "", New FENSALIXBrokenRulesList, False)
        End Try
        Assert.Equal(2, Rows)
        Assert.StartsWith("2 rows", Count)
        Assert.Equal(0, PreviousRows)
    End Sub

    ''' <summary>
    ''' The mouse held over the Contacts button bar's icon-only Bulk Update button, after a click into the grid, shows the
    ''' tooltip that names it (the screen sits inside the main form, an MDI child).
    ''' </summary>
    <Fact>
    Public Sub BlankButton_HoveredShowsTheTooltipNamingIt()
        Dim Grid = ContactsGrid("Turing")
        Dim Button = ExampleHostTests.Named(Grid, "btnBulkUpdates")
        Dim Tip = DirectCast(GetType(Janus.Windows.EditControls.UIButton).GetField("m_ToolTip", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).GetValue(Button), ToolTip)
        Dim Shown As String = Nothing
        AddHandler Tip.Popup, Sub(s, e) Shown = Tip.GetToolTip(e.AssociatedControl)
        Dim At As New Drawing.Point(Button.Width \ 2, Button.Height \ 2)
        Cursor.Position = Button.PointToScreen(At)
        Mouse(Button, &H401, 0, At)
        Mouse(Button, &H200, 0, At)
        ScreenTests.Pump(Tip.InitialDelay + 600)
        Mouse(Button, &H2A3, 0, At)
        Grid.FindForm().Close()
        Assert.Contains("Bulk Update", Shown)
    End Sub

    ''' <summary>
    ''' On an open contact the user clicks the panel's Notes tab, scrolls its strip with the right arrow past Audit Records
    ''' until the Attachments tab shows at its left, and clicks it: the strip keeps showing that tab, selected, over its page.
    ''' </summary>
    <Fact>
    Public Sub PanelTabs_TheTabClickedStaysShownOverItsPage()
        Dim Grid = ContactsGrid("Turing")
        Grid.ViewDetailsCommand.Execute(Grid)
        ScreenTests.Pump(600)
        ClickPanelTab("Notes")
        Dim Tabs = FENSALIXFormLibrary.GetAllChildControls(Of TabControl)(ScreenTests.ScreensHost.Main.pnlMain, True).First(Function(t) t.Visible)
        ' The tab drawn at the point: the last placed on the strip (not left of it) under it.
        Dim At As New Drawing.Point(20, 10)
        Dim Under = Function() Tabs.TabPages.Cast(Of TabPage).LastOrDefault(Function(p) Tabs.GetTabRect(Tabs.TabPages.IndexOf(p)).X >= 0 AndAlso Tabs.GetTabRect(Tabs.TabPages.IndexOf(p)).Contains(At))
        For Scroll As Integer = 1 To 20
            If Under().Text.StartsWith("Attachments") Then Exit For
            LeftClick(Tabs, New Drawing.Point(Tabs.Width - 8, 10))
        Next
        Dim Clicked = Under()
        LeftClick(Tabs, At)
        Dim Shown = Under()
        Application.OpenForms.OfType(Of FENSALIXGenericMaintenanceDetailsForm).Single().Close()
        Grid.FindForm().Close()
        Assert.Same(Clicked, Tabs.SelectedTab)
        Assert.Same(Clicked, Shown)
    End Sub

    ''' <summary>
    ''' Previous on Grace Hopper's details shows Alan Turing's, titled as his, with nothing to save (Close, Apply off).
    ''' </summary>
    <Fact>
    Public Sub DetailsPrevious_ShowsThePreviousContactUnchanged()
        Dim Grid = ContactsGrid("Hopper")
        Grid.ViewDetailsCommand.Execute(Grid)
        ScreenTests.Pump(600)
        Dim Details = Application.OpenForms.OfType(Of FENSALIXGenericMaintenanceDetailsForm).Single()
        Dim Toolbar = Details.DetailsToolbar
        DirectCast(Toolbar.PreviousRecordButton, Button).PerformClick()
        ScreenTests.Pump(600)
        Dim Title = Details.Text, LastName = Details.DataRow("LastName"), Changed = Details.HasUserEditedData
        Dim Apply = DirectCast(ExampleHostTests.Named(Toolbar, "btnApply"), Control).Enabled
        Details.Close()
        Grid.FindForm().Close()
        Assert.Equal("Turing", LastName)
        Assert.Equal("Contacts Details (2)", Title)
        Assert.False(Changed, "no edit")
        Assert.False(Apply, "Apply off")
    End Sub

    ''' <summary>
    ''' Two contacts' details opened and closed: the panel's Recent Records tab lists both (by their key, the contacts having
    ''' no description column), and Report Builder then opens from the Screens menu with that tab still shown.
    ''' </summary>
    <Fact>
    Public Sub RecentRecords_ListsTheContactsOpenedAndReportBuilderOpens()
        Dim Grid = ContactsGrid("Lovelace")
        For Each LastName In {"Lovelace", "Berners-Lee"}
            ScreenTests.Click(Grid, "LastName", LastName)
            Grid.ViewDetailsCommand.Execute(Grid)
            ScreenTests.Pump(600)
            Application.OpenForms.OfType(Of FENSALIXGenericMaintenanceDetailsForm).Single().Close()
        Next
        ClickPanelTab("Recent Records")
        Dim Panel = FENSALIXFormLibrary.GetAllChildControls(Of FENSALIXRecentRecordContextPanel)(ScreenTests.ScreensHost.Main, True).Single()
        Dim Listed = ScreenTests.GridValues(Panel.DataGrid, "RowDescription")
        ScreenTests.OpenScreen(Of CCCReportBuilderSelectionForm)("Report Builder").Close()
        Grid.FindForm().Close()
        Assert.Contains("1", Listed)
        Assert.Contains("4", Listed)
    End Sub

    ''' <summary>
    ''' A contact opened in an earlier run of the program (its recent records saved as the main form saves them when it
    ''' closes, the program's list then empty as a new start finds it): the Recent Records tab lists it, read back.
    ''' </summary>
    <Fact>
    Public Sub RecentRecords_ListsTheContactsOpenedInAnEarlierRun()
        Dim Grid = ContactsGrid("Turing")
        Grid.ViewDetailsCommand.Execute(Grid)
        ScreenTests.Pump(600)
        Application.OpenForms.OfType(Of FENSALIXGenericMaintenanceDetailsForm).Single().Close()
        Grid.FindForm().Close()
        FENSALIXRecentRecordLibrary.SaveRecentRecords()
        FENSALIXRecentRecordLibrary.RecentRecords(Nothing).ClearData()
        Grid = ContactsGrid("Turing")
        ClickPanelTab("Recent Records")
        Dim Panel = FENSALIXFormLibrary.GetAllChildControls(Of FENSALIXRecentRecordContextPanel)(ScreenTests.ScreensHost.Main, True).Single()
        Dim Listed = ScreenTests.GridValues(Panel.DataGrid, "RowDescription")
        Grid.FindForm().Close()
        Assert.Contains("2", Listed)
    End Sub

End Class
