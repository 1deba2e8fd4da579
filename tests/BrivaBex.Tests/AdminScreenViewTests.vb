Imports System.IO
Imports EvlaVan.TorbeRel.BrivaBex
Imports EvlaVan.TorbeRel.VallaDor

''' <summary>
''' What the administration screens of the example's Screens menu show when opened as a user opens them: the help
''' topics as a tree, the troubleshooter's jobs each time it is opened, the About box's version and the databases'
''' versions, the system settings' values and names.
''' </summary>
<Collection("Screens")>
Public Class AdminScreenViewTests

    Public Sub New(Host As ScreenTests.ScreensHost)
    End Sub

    ''' <summary>
    ''' Runs Look on the help topics screen (opened from the Screens menu) with a topic and one under it, and a second
    ''' topic, saved in the database.
    ''' </summary>
    Private Shared Sub WithHelpTopics(Look As Action(Of FENSALIXWinDataGrid))
        Dim Db = FENSALIXDatabaseConnectInfo.MainSystemDatabaseDBInfo
        Dim Topics = {"'a1e5a1e5-0000-4000-8000-000000000001', NULL, 'Starting the program', '<p>Log in, then open a screen from the Screens menu.</p>', 1",
                      "'a1e5a1e5-0000-4000-8000-000000000002', 'a1e5a1e5-0000-4000-8000-000000000001', 'The contacts grid', '<p>Double-click a contact to open it.</p>', 1",
                      "'a1e5a1e5-0000-4000-8000-000000000003', NULL, 'Reports', '<p>Reports print the rows.</p>', 2"}
        For Each Topic In Topics
            CCCSQLUpgradeLibrary.ExecSQLCore("INSERT INTO _CCC_HelpTopic (HelpTopicID, ParentHelpTopicID, Title, ContentText, SortOrder, IsDeleted, IsDevelOnly, IsFixed) VALUES (" & Topic & ", 0, 0, 0)", Db, "", New FENSALIXBrokenRulesList, False)
        Next
        Try
            Dim Help = ScreenTests.OpenScreen(Of FENSALIXHelpTopicListForm)("Help Topics")
            Try
                Look(ScreenTests.Grid(Help, "grdHelpTopics"))
            Finally
                Help.Close()
            End Try
        Finally
            CCCSQLUpgradeLibrary.ExecSQLCore("DELETE FROM _CCC_HelpTopic WHERE HelpTopicID LIKE 'a1e5a1e5-%'", Db, "", New FENSALIXBrokenRulesList, False)
        End Try
    End Sub

    ''' <summary>The titles a user sees of these topics: the first shown column's cells of the shown rows, in order.</summary>
    Private Shared Function ShownTitles(g As FENSALIXWinDataGrid) As String()
        Dim First = g.DataGrid.Columns.Cast(Of DataGridViewColumn).Where(Function(c) c.Visible).OrderBy(Function(c) c.DisplayIndex).First()
        Dim Ours = {"Starting the program", "The contacts grid", "Reports"}
        Return g.DataGrid.Rows.Cast(Of DataGridViewRow).Where(Function(r) r.Visible AndAlso Ours.Contains(Convert.ToString(r.Cells("Title").Value))).Select(Function(r) First.HeaderText & ": " & Convert.ToString(r.Cells(First.Index).FormattedValue)).ToArray()
    End Function

    ''' <summary>
    ''' The help topics show as a tree of their titles: the topics at the top, a topic's + expanding it (a click on its
    ''' row, then the right arrow key) to show the topic under it.
    ''' </summary>
    <Fact>
    Public Sub HelpTopics_ShowTheTitlesAsATree()
        Dim Collapsed As String() = Nothing, Expanded As String() = Nothing
        WithHelpTopics(Sub(g)
                           g.WaitForDataToLoad()
                           ScreenTests.Pump()
                           Collapsed = ShownTitles(g)
                           ScreenTests.Click(g, "Title", "Starting the program")
                           GetType(Control).GetMethod("OnKeyDown", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(g.DataGrid, {New KeyEventArgs(Keys.Right)})
                           ScreenTests.Pump()
                           Expanded = ShownTitles(g)
                       End Sub)
        Assert.Equal({"Title: Starting the program", "Title: Reports"}, Collapsed)
        Assert.Equal({"Title: Starting the program", "Title: The contacts grid", "Title: Reports"}, Expanded)
    End Sub

    ''' <summary>A help topic clicked in the list is written as its page, with its text, where the screen's browser goes.</summary>
    <Fact>
    Public Sub HelpTopics_AClickedTopicIsWrittenAsItsPage()
        Dim Page As String = Nothing
        WithHelpTopics(Sub(g)
                           g.WaitForDataToLoad()
                           File.Delete(g.DataTable.Rows.Cast(Of CCC_HelpTopicRow).Single(Function(r) r.Title = "Reports").GetFilePath())
                           ScreenTests.Click(g, "Title", "Reports")
                           Page = DirectCast(g.SelectedRow, CCC_HelpTopicRow).GetFilePath()
                       End Sub)
        Assert.True(File.Exists(Page), Page)
        Assert.Contains("Reports print the rows.", File.ReadAllText(Page))
    End Sub

    ''' <summary>Runs Work with the fixture's admin allowed to edit help (AllowEditHelp granted to a group of theirs).</summary>
    Private Shared Sub AsHelpEditor(Work As Action)
        Dim Db = FENSALIXDatabaseConnectInfo.MainSystemDatabaseDBInfo
        Dim Group As String = "'a1e5a1e5-0000-4000-8000-0000000000e0'"
        For Each Statement In {"INSERT INTO _CCC_Permission_Group (PermissionGroupID, GroupName, IsFixed) VALUES (" & Group & ", 'Help editors', 0)",
                               "INSERT INTO _CCC_Permission_GroupUser (PermissionGroupUserID, PermissionGroupID, SystemUserID) SELECT UUID(), " & Group & ", SystemUserID FROM _CCC_SystemUser WHERE UserName = 'admin'",
                               "INSERT INTO _CCC_Permission_GroupObjectAction (PermissionGroupObjectActionID, PermissionGroupID, PermissionObjectActionID) SELECT UUID(), " & Group & ", PermissionObjectActionID FROM _CCC_Permission_ObjectAction WHERE ObjectName = 'AllowEditHelp'"}
            CCCSQLUpgradeLibrary.ExecSQLCore(Statement, Db, "", New FENSALIXBrokenRulesList, False)
        Next
        CCCPermissionsLibrary.ResetPermissionCache()
        Try
            Work()
        Finally
            For Each Table In {"_CCC_Permission_GroupObjectAction", "_CCC_Permission_GroupUser", "_CCC_Permission_Group"}
                CCCSQLUpgradeLibrary.ExecSQLCore("DELETE FROM " & Table & " WHERE PermissionGroupID = " & Group, Db, "", New FENSALIXBrokenRulesList, False)
            Next
            CCCPermissionsLibrary.ResetPermissionCache()
        End Try
    End Sub

    ''' <summary>
    ''' A user allowed to edit help presses New… on the help topics with a topic selected: the topic's details open, and
    ''' the title and text typed are saved as a topic under the selected one, which the tree then shows under it.
    ''' </summary>
    <Fact>
    Public Sub HelpTopics_NewAddsATopicUnderTheSelectedOne()
        Dim Db = FENSALIXDatabaseConnectInfo.MainSystemDatabaseDBInfo
        Dim Expanded As String() = Nothing
        Try
            AsHelpEditor(Sub() WithHelpTopics(Sub(g)
                                                 g.WaitForDataToLoad()
                                                 ScreenTests.Click(g, "Title", "Reports")
                                                 ScreenTests.Answer(Sub() g.NewRecordCommand.Execute(g),
                                                                    GetType(FENSALIXHelpTopicDetailsForm), Sub(f)
                                                                                                               Dim Title = FENSALIXFormLibrary.GetAllChildControls(Of Control)(f, True).First(Function(c) c.DataBindings("Value") IsNot Nothing AndAlso c.DataBindings("Value").BindingMemberInfo.BindingField = "Title")
                                                                                                               CallByName(Title, "Value", CallType.Set, "Printing a report")
                                                                                                               Title.DataBindings("Value").WriteValue()
                                                                                                               Dim Editor = DirectCast(ExampleHostTests.Named(f, "htmlEditBox"), HTMLEditBox)
                                                                                                               Editor.tabView.SelectedTab = Editor.pagHTMLCode
                                                                                                               Editor.txtHTMLCode.Text = "<p>Open the report, then press Print.</p>"
                                                                                                               DirectCast(f, CCCbaseDetailsForm).OKCommand.Execute(f)
                                                                                                           End Sub)
                                                 ScreenTests.Pump()
                                                 ScreenTests.Click(g, "Title", "Reports")
                                                 GetType(Control).GetMethod("OnKeyDown", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(g.DataGrid, {New KeyEventArgs(Keys.Right)})
                                                 ScreenTests.Pump()
                                                 Expanded = g.DataGrid.Rows.Cast(Of DataGridViewRow).Where(Function(r) r.Visible).Select(Function(r) Convert.ToString(r.Cells("Title").Value)).SkipWhile(Function(t) t <> "Reports").Take(2).ToArray()
                                             End Sub))
            Dim Saved = CCCSQLUpgradeLibrary.ExecSQLDataTableCore("SELECT ParentHelpTopicID, ContentText FROM _CCC_HelpTopic WHERE Title = 'Printing a report'", Db, "", Nothing).Rows.Cast(Of DataRow)
            Assert.Equal({"a1e5a1e5-0000-4000-8000-000000000003|<p>Open the report, then press Print.</p>"}, Saved.Select(Function(r) Convert.ToString(r(0)) & "|" & Convert.ToString(r(1))).ToArray())
            Assert.Equal({"Reports", "Printing a report"}, Expanded)
        Finally
            CCCSQLUpgradeLibrary.ExecSQLCore("DELETE FROM _CCC_HelpTopic WHERE Title = 'Printing a report'", Db, "", New FENSALIXBrokenRulesList, False)
        End Try
    End Sub

    ''' <summary>A topic under another, double-clicked in the expanded tree, opens its details, which name its parent by title.</summary>
    <Fact>
    Public Sub HelpTopics_DetailsNameTheParentByItsTitle()
        Dim Parent As String = Nothing
        AsHelpEditor(Sub() WithHelpTopics(Sub(g)
                                             g.WaitForDataToLoad()
                                             ScreenTests.Click(g, "Title", "Starting the program")
                                             GetType(Control).GetMethod("OnKeyDown", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(g.DataGrid, {New KeyEventArgs(Keys.Right)})
                                             ScreenTests.Pump()
                                             ScreenTests.Answer(Sub() DoubleClick(g, "Title", "The contacts grid"),
                                                                GetType(FENSALIXHelpTopicDetailsForm), Sub(f)
                                                                                                           ScreenTests.Pump()
                                                                                                           Parent = DirectCast(ExampleHostTests.Named(f, "ParentHelpTopicIDFensalixField"), CCCField).DataControl.Text
                                                                                                           f.Close()
                                                                                                       End Sub)
                                         End Sub))
        Assert.Equal("Starting the program", Parent)
    End Sub

    ''' <summary>A help topic's file (not a fixed one) opened in its details with read-only fields shows its caption read-only.</summary>
    <Fact>
    Public Sub HelpTopicFile_OpenedReadOnly_ItsCaptionStaysReadOnly()
        Dim Files = FENSALIXObjectFactory.CreateObject(Of FENSALIX_HelpTopicFileDataTable)()
        Dim Row = DirectCast(Files.NewRow(), FENSALIX_HelpTopicFileRow)
        Row.IsFixed = False
        Files.Rows.Add(Row)
        Dim Details = FENSALIXObjectFactory.CreateObject(Of FENSALIXHelpTopicFileDetailsForm)()
        Try
            Details.InitialiseFormForDataRow(Row, True)
            Assert.True(DirectCast(ExampleHostTests.Named(Details, "FileCaptionFensalixField"), CCCField).IsReadOnly)
        Finally
            Details.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Help from a DLL's doc file: a featured class the assembly lookup cannot resolve (a nested one, which the doc file
    ''' writes with dots) is passed over with no error.
    ''' </summary>
    <Fact>
    Public Sub DLLHelp_ANestedClassIsPassedOver()
        Dim Dll = GetType(ScreenTests).Assembly
        Dim Doc = Dll.Location.Replace(".dll", ".xml")
        File.WriteAllText(Doc, "<doc><members><member name=""T:BrivaBex.Tests.ScreenTests.ScreensHost""><remarks>Featured:the host</remarks></member></members></doc>")
        Dim Topics = FENSALIXObjectFactory.CreateObject(Of FENSALIX_HelpTopicDataTable)()
        Try
            Using Update As New CCCUpdateHelpFiles
                GetType(CCCUpdateHelpFiles).GetMethod("ImportDLLXml", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(Update, {Topics, Dll})
            End Using
        Finally
            File.Delete(Doc)
        End Try
        Assert.Equal(0, Topics.Rows.Count)
    End Sub

    ''' <summary>Picks that colour scheme on User Preferences' Colours tab and applies it, as a user does; gives the scheme it had.</summary>
    Private Shared Function PickColourScheme(Scheme As String) As String
        Dim Was As String = Nothing
        ScreenTests.Answer(Sub() ScreenTests.MenuItem("User Preferences").PerformClick(),
                           GetType(FENSALIXUserPreferences), Sub(f)
                                                                 Dim Schemes = f.Controls.Find("cboColourScheme", True).Single()
                                                                 Was = CStr(CallByName(Schemes, "SelectedValue", CallType.Get))
                                                                 CallByName(Schemes, "SelectedValue", CallType.Set, Scheme)
                                                                 DirectCast(f.Controls.Find("btnApply", True).Single(), Button).PerformClick()
                                                                 f.Close()
                                                             End Sub)
        Return Was
    End Function

    ''' <summary>
    ''' With the Dark colour scheme the expanded help tree draws the titles of the rows after the selected one (a topic
    ''' under it, the next topic) in ink that shows on their cells' background.
    ''' </summary>
    <Fact>
    Public Sub HelpTopics_DarkSchemeDrawsEveryTitle()
        Dim Inked As New List(Of String)
        Dim Was = PickColourScheme("Dark")
        Try
            WithHelpTopics(Sub(g)
                               g.WaitForDataToLoad()
                               ScreenTests.Click(g, "Title", "Starting the program")
                               GetType(Control).GetMethod("OnKeyDown", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(g.DataGrid, {New KeyEventArgs(Keys.Right)})
                               ScreenTests.Pump()
                               Dim Cells = g.DataGrid
                               Using Drawn As New Drawing.Bitmap(Cells.Width, Cells.Height)
                                   Cells.DrawToBitmap(Drawn, New Drawing.Rectangle(Drawing.Point.Empty, Cells.Size))
                                   For Each Row In Cells.Rows.Cast(Of DataGridViewRow).Where(Function(r) r.Visible AndAlso {"The contacts grid", "Reports"}.Contains(Convert.ToString(r.Cells("Title").Value)))
                                       Dim Box = Cells.GetCellDisplayRectangle(Row.Cells("Title").ColumnIndex, Row.Index, False)
                                       Dim Back = Drawn.GetPixel(Box.Right - 3, Box.Top + 3)
                                       Dim Ink = Enumerable.Range(Box.Top + 2, Box.Height - 4).Sum(Function(y) Enumerable.Range(Box.Left + 2, Box.Width - 4).Count(Function(x) Math.Abs(Drawn.GetPixel(x, y).GetBrightness() - Back.GetBrightness()) > 0.3F))
                                       Inked.Add(Convert.ToString(Row.Cells("Title").Value) & ": " & If(Ink > 0, "inked", "blank"))
                                   Next
                               End Using
                           End Sub)
        Finally
            PickColourScheme(Was)
        End Try
        Assert.Equal({"The contacts grid: inked", "Reports: inked"}, Inked.ToArray())
    End Sub

    ''' <summary>The troubleshooter opened again from the Screens menu lists its jobs again, not an empty list.</summary>
    <Fact>
    Public Sub Troubleshooter_OpenedAgainListsItsJobs()
        Dim Listed As New List(Of Integer)
        For Opening = 1 To 2
            ScreenTests.Answer(Sub() ScreenTests.MenuItem("Troubleshooter").PerformClick(),
                               GetType(FENSALIXTroubleshooterWizard), Sub(f)
                                                                          Dim Wizard = DirectCast(f, FENSALIXTroubleshooterWizard)
                                                                          Dim Jobs = FENSALIXFormLibrary.GetAllChildControls(Of FENSALIXWinDataGrid)(Wizard.CurrentStep).Single()
                                                                          Jobs.WaitForDataToLoad()
                                                                          Listed.Add(Jobs.DataGrid.RowCount)
                                                                          Wizard.Close()
                                                                      End Sub)
        Next
        Assert.Equal({5, 5}, Listed.ToArray())
    End Sub

    ''' <summary>The About box's header draws the program's version, whole, under its logos.</summary>
    <Fact>
    Public Sub AboutBox_HeaderDrawsTheVersion()
        Dim Inked As Integer = -1
        Dim Fits As Boolean
        ScreenTests.Answer(Sub() ScreenTests.MenuItem("About").PerformClick(),
                           GetType(CCCbaseAboutBox), Sub(f)
                                                         Dim Version = ExampleHostTests.Named(f, "lblVersion")
                                                         Fits = Version.PreferredSize.Width <= Version.Width AndAlso Version.PreferredSize.Height <= Version.Height
                                                         Using Drawn As New Drawing.Bitmap(Version.Width, Version.Height)
                                                             Version.DrawToBitmap(Drawn, New Drawing.Rectangle(Drawing.Point.Empty, Version.Size))
                                                             Inked = Enumerable.Range(0, Drawn.Width * Drawn.Height).Count(Function(i) Drawn.GetPixel(i Mod Drawn.Width, i \ Drawn.Width).GetBrightness() < 0.5F)
                                                         End Using
                                                         f.Close()
                                                     End Sub)
        Assert.True(Inked > 0, "the version is drawn")
        Assert.True(Fits, "the version fits its label")
    End Sub

    ''' <summary>The About box's databases tab gives each database's version (that of its framework scripts).</summary>
    <Fact>
    Public Sub AboutBox_DatabasesShowTheirVersion()
        Dim Versions As New List(Of String)
        ScreenTests.Answer(Sub() ScreenTests.MenuItem("About").PerformClick(),
                           GetType(CCCbaseAboutBox), Sub(f)
                                                         Dim Databases = DirectCast(f.Controls.Find("grdDBInfo", True).Single(), Janus.Windows.GridEX.GridEX)
                                                         Versions.AddRange(Databases.Rows.Cast(Of DataGridViewRow).Select(Function(r) Convert.ToString(r.Cells("DatabaseVersion").FormattedValue)))
                                                         f.Close()
                                                     End Sub)
        Dim Scripts As String = FENSALIXVersionLibrary.GetDatabaseCAFVersion(FENSALIXDatabaseConnectInfo.MainSystemDatabaseDBInfo, "CCCFramework").ToString()
        Assert.Equal({Scripts, Scripts}, Versions.ToArray())
    End Sub

    ''' <summary>A user's double-click on the grid's cell of that column in the row showing that value.</summary>
    Private Shared Sub DoubleClick(g As FENSALIXWinDataGrid, Column As String, Value As String)
        ScreenTests.Click(g, Column, Value)
        ' The mouse is still over the cell the click was on.
        Dim At = g.DataGrid.PointToClient(Cursor.Position)
        GetType(Control).GetMethod("OnMouseDoubleClick", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(g.DataGrid, {New MouseEventArgs(MouseButtons.Left, 2, At.X, At.Y, 0)})
    End Sub

    ''' <summary>
    ''' The system settings list shows each setting's value in its Setting To Display column; a setting double-clicked
    ''' opens its details, which name its area and type.
    ''' </summary>
    <Fact>
    Public Sub SystemSettings_ListShowsTheValuesAndDetailsNameTheAreaAndType()
        Dim Settings = ScreenTests.OpenScreen(Of TorbeRelSettingsListForm)("System Settings")
        DirectCast(ExampleHostTests.Named(Settings, "cmbSystemArea"), Janus.Windows.GridEX.EditControls.MultiColumnCombo).Value = Guid.Empty
        ScreenTests.Pump()
        Dim List = ScreenTests.Grid(Settings, "grdSystemSettings")
        Dim Shown = Function(Description As String) Convert.ToString(List.DataGrid.Rows.Cast(Of DataGridViewRow).First(Function(r) Convert.ToString(r.Cells("Description").Value) = Description).Cells("SettingToDisplay").FormattedValue)
        List.WaitForDataToLoad()
        Dim Values = {Shown("Wrong passwords in a row before an account is locked"), Shown("Record the audit trail")}
        Dim Named As New Dictionary(Of String, String)
        ScreenTests.Answer(Sub() DoubleClick(List, "Description", "Wrong passwords in a row before an account is locked"),
                           GetType(TorbeRelSettingsDetailsForm), Sub(f)
                                                                     For Each Field In {"cfcSystemSettingArea", "cfcSettingType"}
                                                                         Named(Field) = String.Join("|", FENSALIXFormLibrary.GetAllChildControls(Of Control)(ExampleHostTests.Named(f, Field), True).Where(Function(c) c.Visible).Select(Function(c) c.Text))
                                                                     Next
                                                                     f.Close()
                                                                 End Sub)
        Settings.Close()
        Assert.Equal({"3", "1"}, Values)
        Assert.Contains("Security", Named("cfcSystemSettingArea"))
        Assert.Contains("Whole number", Named("cfcSettingType"))
    End Sub

End Class
