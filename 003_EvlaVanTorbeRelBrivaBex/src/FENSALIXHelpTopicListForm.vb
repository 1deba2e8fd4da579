' Lists help topics in a grid and shows the selected topic's page in an embedded web browser,
' keeping the two in step. LoadGrid builds the data view, applies the search filter and switches
' between tree and flat display. It then opens a requested default topic or the selected row. Grid
' selection changes drive navigation, and browser navigation drives grid selection; the shared
' m_SelectedRowChangingInCode flag stops each side from re-triggering the other while code moves
' the selection. Editing commands depend on the user's edit-help permission and are disabled again
' without a valid core licence.
Imports EvlaVan.TorbeRel.VallaDor

Public Class FENSALIXHelpTopicListForm
    Inherits CCCbaseForm
    Implements IBrivaBexStandardAppearanceLibraryCustomAppearance


    ''' <summary>
    ''' Topic to open on the next LoadGrid; LoadGrid clears it once that topic's ID is parsed, so
    ''' later reloads follow the grid selection instead.
    ''' </summary>
    Private m_HelpIDToSelectByDefault As String
    ''' <summary>
    ''' Setting this reloads the grid at once when the grid already has a data table, so an open
    ''' form jumps to the new topic; otherwise the value is only stored and picked up by the
    ''' LoadGrid call in OnLoadSafe.
    ''' </summary>
    Public Property HelpTopicToSelectByDefault As String
        Get
            Return m_HelpIDToSelectByDefault
        End Get
        Set(ByVal value As String)
            m_HelpIDToSelectByDefault = value
            If grdHelpTopics.DataTable IsNot Nothing Then
                LoadGrid()
            End If
        End Set
    End Property

    ''' <summary>
    ''' A form without an MDI parent counts as floating; this decides whether the selected row is
    ''' remembered (docked) or restored on activation (floating).
    ''' </summary>
    Public ReadOnly Property IsFloatedForm As Boolean
        Get
            Return (Me.MdiParent Is Nothing)
        End Get
    End Property
    ''' <summary>
    ''' Set by SelectedRowChanged only while the form is docked, and consumed by OnActivated only
    ''' while it is floating.
    ''' </summary>
    Private m_SelectedRow As DataRow = Nothing
    Protected Overrides Sub OnActivated(e As EventArgs)
        MyBase.OnActivated(e)

        If IsFloatedForm Then
            If m_SelectedRow IsNot Nothing Then
                Try
                    ' Any failure to reselect is swallowed so activation carries on; the
                    ' remembered row is cleared either way, so it is restored at most once.
                    grdHelpTopics.FindRow(m_SelectedRow, True)
                Catch ex As Exception

                End Try
                m_SelectedRow = Nothing
            End If
        End If
    End Sub

    Protected Overrides Sub OnLoadSafe(ByVal e As EventArgs)
        MyBase.OnLoadSafe(e)

        ' The result is used for the update button, the extra commands and the grid's edit
        ' commands below.
        Dim AllowEdit As Boolean = FENSALIXPermissionsLibrary.DoesUserHavePermission(FENSALIXAuthenticationLibrary.GetCurrentUserName(Nothing), "AllowEditHelp", "Allow", "Action", True)

        ' The update button needs both the user permission and the table-level AllowEditSystemHelp
        ' flag.
        If AllowEdit AndAlso FENSALIX_HelpTopicDataTable.AllowEditSystemHelp Then
            btnDSUpdates.Visible = True
        Else
            btnDSUpdates.Visible = False
            ' With the button hidden, the browser is stretched down to the hidden button's bottom
            ' edge, taking over its space.
            webBrowserBody.Height = btnDSUpdates.Top + btnDSUpdates.Height
        End If

        grdHelpTopics.AddCustomButtons(New Control() {btnOtherCommands})

        ' Import and Validate are offered only to editors, Export to everyone, in the order
        ' import, export, validate.
        Dim OtherCommands As New List(Of ICCCCommand)
        If AllowEdit Then
            OtherCommands.Add(New FENSALIXHelpImportCommand)
        End If
        OtherCommands.Add(New FENSALIXHelpExportCommand)
        If AllowEdit Then
            OtherCommands.Add(New FENSALIXHelpValidateCommand)
        End If
        btnOtherCommands.SetCommands(grdHelpTopics, OtherCommands)
        ' The same command objects are also put in the grid's own command list, so they are
        ' reachable from there as well as from the button.
        Dim GridCommands As FENSALIXCommandList = grdHelpTopics.GetCommands(True)
        For Each Cmd As ICCCCommand In OtherCommands
            GridCommands.EnsureCommandIsAdded(Cmd)
        Next

        ' New, view details and delete are enabled and visible only for editors.
        grdHelpTopics.NewRecordCommand.IsEnabled = AllowEdit

        grdHelpTopics.NewRecordCommand.IsVisible = AllowEdit

        grdHelpTopics.ViewDetailsCommand.IsEnabled = AllowEdit
        grdHelpTopics.ViewDetailsCommand.IsVisible = AllowEdit

        ' The help-specific delete command is assigned before its flags are set, so the flags
        ' apply to this instance rather than the one it replaces.
        grdHelpTopics.DeleteCommand = New FENSALIXHelpGridDeleteCommand()
        grdHelpTopics.DeleteCommand.IsEnabled = AllowEdit
        grdHelpTopics.DeleteCommand.IsVisible = AllowEdit

        btnSearch.Image = BrivaBexResourcesLibrary.Search
        btnGoBack.Image = BrivaBexResourcesLibrary.BackSmall
        btnSearchClear.Image = BrivaBexResourcesLibrary.Clear
        ' Called directly so the search button's enabled state matches the initial text box
        ' contents; the handler ignores its arguments.
        Me.txtSearch_TextChanged(Nothing, Nothing)

        LoadGrid()

    End Sub

    ''' <summary>
    ''' Used for the first load, every search, clearing the search and a new default topic. View
    ''' setup runs once per grid, while the filter and display mode are recomputed on each call.
    ''' </summary>
    Private Sub LoadGrid()
        With grdHelpTopics
            Dim t As FENSALIX_HelpTopicDataTable = .GetTable(Of FENSALIX_HelpTopicDataTable)
            Dim v As FENSALIXDataViewDataSet = .GetViewDefault(t)

            '-------------------------------
            'Setup the default Data View
            '-------------------------------
            If .GetHasBeenInitialised() = False Then
                SetupDefaultHelpTopicDataView(t, v)

                ' Editors allowed to edit system help also see the sort order column, 30 wide, and
                ' get an editable grid.
                If FENSALIX_HelpTopicDataTable.AllowEditSystemHelp AndAlso FENSALIXPermissionsLibrary.DoesUserHavePermission(FENSALIXAuthenticationLibrary.GetCurrentUserName(Nothing), "AllowEditHelp", "Allow", "Action", True) Then
                    v.Columns.EnsureColumnIsSelected(True, True, t.SortOrderColumn).ColumnWidth = 30
                    .AllowEdit = True
                End If

                ' Topics sort by sort order first and title second.
                v.SortOrders.SetColumnsSortOrder(SortDirection.Ascending, t.SortOrderColumn, t.TitleColumn)
            End If

            '-------------------------------
            'Set the Search Filter
            '-------------------------------
            v.Filters.RemoveAllUserExpressions()
            Dim TextToFindString As String = SearchText
            ' The grid is cleared only when the display mode changes: search text while still in
            ' tree mode, or no text while in flat mode. Example: in tree mode the user enters
            ' "print"; the length is 5 and self-reference columns are set, so the grid is cleared
            ' and then becomes a flat result list.
            If Len(TextToFindString) > 0 AndAlso Me.grdHelpTopics.HasSelfReferenceColumns Then
                .ClearGrid()
            ElseIf Len(TextToFindString) = 0 AndAlso Me.grdHelpTopics.HasSelfReferenceColumns = False Then
                .ClearGrid()
            End If
            ' User expressions were removed above, so only the current search applies; empty text
            ' is passed through too.
            t.SetSearchFilter(TextToFindString, v)
            ' A search shows a flat list; no search rebuilds the parent-child tree from
            ' HelpTopicID and ParentHelpTopicID.
            If Len(TextToFindString) > 0 Then
                .SelfReferenceIDColumn = Nothing
                .SelfReferenceParentIDColumn = Nothing
            Else
                .SelfReferenceIDColumn = t.HelpTopicIDColumn
                .SelfReferenceParentIDColumn = t.ParentHelpTopicIDColumn
            End If

            '-------------------------------
            'Load the Grid
            '-------------------------------
            Try
                ' While the flag is set, selection changes raised by the grid during loading do
                ' not navigate the browser; Finally resets it even when loading throws, otherwise
                ' later user selections would never navigate.
                m_SelectedRowChangingInCode = True
                .SetDataSource(t, v)
                ' Waiting here means the rows exist before the default topic or the selected row
                ' is used below.
                .WaitForDataToLoad()
            Catch ex As Exception
                Throw
            Finally
                m_SelectedRowChangingInCode = False
            End Try

            ' A pending default topic takes priority over the grid selection. If no ID can be
            ' parsed from it, nothing is opened and the value stays pending for the next load.
            If Len(Me.HelpTopicToSelectByDefault) > 0 Then
                Dim HelpTopicID As Guid? = FENSALIX_HelpTopicDataTable.GetHelpTopicIDFromUrl(Me.HelpTopicToSelectByDefault)
                If HelpTopicID IsNot Nothing Then
                    ' The topic's page is brought up to date before the browser is sent to it.
                    FENSALIX_HelpTopicDataTable.EnsureHelpTopicsAreUpToDate(HelpTopicID.Value, True)
                    Dim FilePath As String
                    ' Existence is checked with the path returned for True, while the browser is
                    ' sent to the path returned for False.
                    Dim RelativeFilePath As String = FENSALIX_HelpTopicDataTable.GetFilePath(Me.HelpTopicToSelectByDefault, True)
                    FilePath = FENSALIX_HelpTopicDataTable.GetFilePath(Me.HelpTopicToSelectByDefault, False)
                    If IO.File.Exists(RelativeFilePath) Then
                        webBrowserBody.Navigate(FilePath)
                    End If
                    ' The field is cleared directly, bypassing the property setter, so no further
                    ' reload is triggered.
                    m_HelpIDToSelectByDefault = ""
                End If
            Else
                NavigateToSelectedRow()
            End If

            ' Runs after every load and overrides the permission-based enabling; visibility is
            ' left as it was.
            If FENSALIXLicence.DoesHaveValidCoreLicence() = False Then
                grdHelpTopics.ViewDetailsCommand.IsEnabled = False
                grdHelpTopics.NewRecordCommand.IsEnabled = False
                grdHelpTopics.DeleteCommand.IsEnabled = False
            End If

        End With
    End Sub

    ''' <summary>
    ''' A new topic defaults to being a child of the selected topic, copying its ID and title as the
    ''' parent; with nothing selected the parent is left at its other defaults.
    ''' </summary>
    Private Sub grdHelpTopics_CustomDefaultValues(sender As Object, e As FENSALIXDataRowEventArgs) Handles grdHelpTopics.CustomDefaultValues
        Dim ActiveRow As FENSALIX_HelpTopicRow = TryCast(grdHelpTopics.SelectedRow, FENSALIX_HelpTopicRow)
        If ActiveRow IsNot Nothing Then
            Dim NewRow As FENSALIX_HelpTopicRow = TryCast(e.Row, FENSALIX_HelpTopicRow)
            NewRow.ParentHelpTopicID = ActiveRow.HelpTopicID
            NewRow.ParentHelpTopicTitle = ActiveRow.Title
        End If
    End Sub

    ''' <summary>
    ''' After a data change the selected topic's page is regenerated, so the browser can show edited
    ''' content.
    ''' </summary>
    Private Sub grdHelpTopics_DataChanged(sender As Object, e As EventArgs) Handles grdHelpTopics.DataChanged
        Dim ActiveRow As FENSALIX_HelpTopicRow = TryCast(grdHelpTopics.SelectedRow, FENSALIX_HelpTopicRow)
        If ActiveRow IsNot Nothing Then
            'Reload the page incase it has been changed
            FENSALIX_HelpTopicDataTable.EnsureHelpTopicsAreUpToDate(ActiveRow, True)
        End If
    End Sub

    ''' <summary>
    ''' When only the sort order changes on a modified row, it is saved through a one-row copy whose
    ''' only loaded columns are the ID and sort order. Example: original "3", current "1", so the
    ''' strings differ and the copy is saved; "3" against "3" saves nothing. AcceptChanges runs on
    ''' the copy only, so the grid's row keeps its Modified state.
    ''' </summary>
    Private Sub grdHelpTopics_ValueUpdated(sender As Object, e As FENSALIXDataRowDataColumnChangeEventArgs) Handles grdHelpTopics.ValueUpdated
        Dim ActiveRow As FENSALIX_HelpTopicRow = TryCast(e.Row, FENSALIX_HelpTopicRow)
        If ActiveRow IsNot Nothing Then
            If ActiveRow.RowState = DataRowState.Modified Then
                If ActiveRow(ActiveRow.Table.SortOrderColumn, DataRowVersion.Original).ToString <> ActiveRow(ActiveRow.Table.SortOrderColumn, DataRowVersion.Current).ToString Then
                    Dim t As FENSALIX_HelpTopicDataTable = FENSALIXObjectFactory.CreateObject(Of FENSALIX_HelpTopicDataTable)
                    t.ImportRow(ActiveRow)
                    t.MarkAllColumnsAsNotLoaded()
                    t.HelpTopicIDColumn.IsColumnLoaded = True
                    t.SortOrderColumn.IsColumnLoaded = True
                    t.TableAdapter.Save(t)
                    t.AcceptChanges()
                End If
            End If
        End If
    End Sub

    Private Sub btnDSUpdates_Click(sender As Object, e As EventArgs) Handles btnDSUpdates.Click
        Dim ImportForm As New FENSALIXUpdateHelpFiles
        OpenChildForm(ImportForm)
    End Sub

    ''' <summary>
    ''' Styles the form's direct child menu and status strips, the MDI client background, then the
    ''' panels and the contents container.
    ''' </summary>
    Public Overridable Sub SetStandardAppearance() Implements IBrivaBexStandardAppearanceLibraryCustomAppearance.SetStandardAppearance
        Dim MenuStripList As IEnumerable(Of MenuStrip) = Me.Controls.Cast(Of Control).Where(Function(c) FENSALIXTypeLibrary.IsSameOrInheritedFrom(c.GetType, GetType(System.Windows.Forms.MenuStrip))).Cast(Of MenuStrip)
        If MenuStripList IsNot Nothing Then
            For Each MenuStrip As MenuStrip In MenuStripList
                SetStandardFormAppearance(MenuStrip)
            Next
        End If

        Dim StatusStripList As IEnumerable(Of StatusStrip) = Me.Controls.Cast(Of Control).Where(Function(c) FENSALIXTypeLibrary.IsSameOrInheritedFrom(c.GetType, GetType(System.Windows.Forms.StatusStrip))).Cast(Of StatusStrip)
        If StatusStripList IsNot Nothing Then
            For Each Statusstrip As StatusStrip In StatusStripList
                SetStandardFormAppearance(Statusstrip)
            Next
        End If

        'The code below sets the Background of the MDI area.

        'Background of MDI Panel
        Dim MdiClient As Control = Me.Controls.Cast(Of Control).Where(Function(c) c.GetType Is GetType(System.Windows.Forms.MdiClient)).FirstOrDefault
        ' Only a control whose type is exactly MdiClient is matched, and only the first one.
        If MdiClient IsNot Nothing Then
            ' A 10 by 10 bitmap filled with the dark background colour is used as the client's
            ' background image. The Graphics object is disposed once drawing is done, while the
            ' bitmap stays with the control.
            Dim BMP As New Bitmap(10, 10)
            Dim g As Graphics = Graphics.FromImage(BMP)
            Using BackBrush As New SolidBrush(BrivaBexStandardAppearanceLibrary.ControlBackgroundDarkDarkColour)
                g.FillRectangle(BackBrush, 0, 0, 10, 10)
            End Using
            g.Flush()
            g.Dispose()
            MdiClient.BackgroundImage = BMP
        End If

        SetStandardFormAppearance(Panel1)

        SetUIPanelState(MainFormPanelManager)

        SetDefaultUiStateStyles(pnlContents.TabStateStyles)
        SetStandardFormAppearance(pnlContents)
        SetStandardFormAppearance(pnlContentsContainer)
        With pnlContents
            .InnerContainer.BackColor = ControlBackgroundColour
            ' If the inner container holds exactly one control, that child gets the background
            ' colour as well.
            If .InnerContainer.Controls.Count = 1 Then
                .InnerContainer.Controls(0).BackColor = ControlBackgroundColour
            End If
            SetStandardFormAppearance(.InnerContainer)
        End With

    End Sub


    'We have a Private Form Level Variable to select the Grid Row if the form is being activated
    'The reason for this is sometimes when a Tree Grid loads in the background it selects the First Row by default.
    'So when this form is Activated, then make sure the Record we want to be selected is still selected
    Private m_SelectedRowChangingInCode As Boolean = False
    ''' <summary>
    ''' Only selection changes not made by code navigate the browser; while the form is docked, the
    ''' new row is remembered for OnActivated.
    ''' </summary>
    Private Sub grdHelpTopics_SelectedRowChanged(sender As Object, e As EventArgs) Handles grdHelpTopics.SelectedRowChanged
        If m_SelectedRowChangingInCode = False Then
            NavigateToSelectedRow()
        End If

        If IsFloatedForm = False Then
            m_SelectedRow = grdHelpTopics.SelectedRow
        End If
    End Sub

    ''' <summary>
    ''' With no help topic row selected this does nothing, leaving the current page shown.
    ''' </summary>
    Public Sub NavigateToSelectedRow()
        Dim ActiveRow As FENSALIX_HelpTopicRow = TryCast(grdHelpTopics.SelectedRow, FENSALIX_HelpTopicRow)
        If ActiveRow IsNot Nothing Then
            ' The page is written before the browser is pointed at it, as for a topic selected by default (a browser with
            ' no engine, as Mono's here, raises no Navigating that would write it).
            FENSALIX_HelpTopicDataTable.EnsureHelpTopicsAreUpToDate(ActiveRow, True)
            webBrowserBody.Navigate(ActiveRow.GetFilePath)
        End If
    End Sub

    Private ReadOnly Property SearchText As String
        Get
            ' Trimmed so whitespace-only input counts as empty: "   " gives length 0, keeping tree
            ' mode and the search button disabled.
            Return Trim(txtSearch.Text)
        End Get
    End Property

    Private Sub txtSearch_TextChanged(sender As Object, e As EventArgs) Handles txtSearch.TextChanged
        If Len(SearchText) > 0 Then
            btnSearch.Enabled = True
        Else
            btnSearch.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Enter runs the search through LoadGrid; Ctrl+Enter runs the view details command with the
    ''' text box as its argument.
    ''' </summary>
    Private Sub txtSearch_KeyUp(sender As Object, e As KeyEventArgs) Handles txtSearch.KeyUp
        If e.KeyCode = Keys.Enter Then
            If e.Control Then
                grdHelpTopics.ViewDetailsCommand.Execute(txtSearch)
            Else
                LoadGrid()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Up and Down move the grid selection while focus stays in the search box, and the key is
    ''' suppressed so the caret does not move.
    ''' </summary>
    Private Sub txtSearch_KeyDown(sender As Object, e As KeyEventArgs) Handles txtSearch.KeyDown
        If e.KeyCode = Keys.Up Then
            Call grdHelpTopics.MovePrevious()
            e.Handled = True
            e.SuppressKeyPress = True
        ElseIf e.KeyCode = Keys.Down Then
            Call grdHelpTopics.MoveNext()
            e.Handled = True
            e.SuppressKeyPress = True
        ElseIf e.Control AndAlso e.KeyCode = Keys.X Then
            Call ClearSearch()
        ElseIf e.KeyCode = Keys.Right Then
            If Len(SearchText) = 0 Then
                Dim WasPreviouslyExpanded As Boolean = grdHelpTopics.DataGrid.CurrentRow.Expanded
                grdHelpTopics.DataGrid.CurrentRow.Expanded = True
                If WasPreviouslyExpanded = False AndAlso grdHelpTopics.DataGrid.CurrentRow.Expanded = True Then
                    e.Handled = True
                    e.SuppressKeyPress = True
                End If
            End If
        ElseIf e.KeyCode = Keys.Left Then
            If Len(SearchText) = 0 Then
                Dim WasPreviouslyExpanded As Boolean = grdHelpTopics.DataGrid.CurrentRow.Expanded
                grdHelpTopics.DataGrid.CurrentRow.Expanded = False
                If WasPreviouslyExpanded = True AndAlso grdHelpTopics.DataGrid.CurrentRow.Expanded = False Then
                    e.Handled = True
                    e.SuppressKeyPress = True
                End If
            End If
        ElseIf e.KeyCode = Keys.Escape Then
            Call ClearSearch()
        End If
    End Sub

    Private Sub btnSearch_Click(sender As Object, e As EventArgs) Handles btnSearch.Click
        ' Forgetting the last handled topic makes the next navigation to the same topic get
        ' processed again, so the page variant can follow the new search.
        Me.SelectedHelpTopicID = Nothing
        LoadGrid()
    End Sub

    Private Sub btnSearchClear_Click(sender As Object, e As EventArgs) Handles btnSearchClear.Click
        ClearSearch()
    End Sub

    ''' <summary>
    ''' The selected topic's ID is kept before the reload and found again in the rebuilt tree
    ''' afterwards; with no selection the grid keeps whatever it selects itself.
    ''' </summary>
    Private Sub ClearSearch()
        Dim ActiveRow As FENSALIX_HelpTopicRow = TryCast(grdHelpTopics.SelectedRow, FENSALIX_HelpTopicRow)
        Dim CurrentID As Guid?
        If ActiveRow IsNot Nothing Then
            CurrentID = ActiveRow.HelpTopicID
        End If
        txtSearch.Text = ""
        LoadGrid()
        If CurrentID IsNot Nothing Then
            grdHelpTopics.FindRow(CurrentID, True, True)
        End If
    End Sub

    ''' <summary>
    ''' The back button is re-enabled from CanGoBack after going back, and disabled if going back
    ''' fails.
    ''' </summary>
    Private Sub btnGoBack_Click(sender As Object, e As EventArgs) Handles btnGoBack.Click
        Try
            webBrowserBody.GoBack()
            btnGoBack.Enabled = webBrowserBody.CanGoBack
        Catch ex As Exception
            btnGoBack.Enabled = False
        End Try
    End Sub

    ''' <summary>
    ''' ID, as text, of the last topic handled in Navigating; a repeat navigation to the same ID is
    ''' skipped. It starts as Nothing, which compares unequal to any ID.
    ''' </summary>
    Private Property SelectedHelpTopicID As String
    ''' <summary>
    ''' Maps the target URL to a topic and finds its row in the grid's table or loads it by key. The
    ''' page is then regenerated and the browser redirected to the search or plain variant when
    ''' needed.
    ''' </summary>
    Private Sub webBrowserBody_Navigating(sender As Object, e As WebBrowserNavigatingEventArgs) Handles webBrowserBody.Navigating
        'SINCE WE ARE USING GUIDS IN THE URL, LOOK UP THE CORRECT ID
        If m_SelectedRowChangingInCode = False Then
            Dim Url As Uri = e.Url
            Dim HelpTopicID As Guid? = FENSALIX_HelpTopicDataTable.GetHelpTopicIDFromUrl(Url.LocalPath)
            If HelpTopicID IsNot Nothing Then
                If SelectedHelpTopicID <> HelpTopicID.ToString Then
                    Try
                        ' The flag is set here, so if the navigations started below raise
                        ' Navigating while this handler is still running, those calls do nothing.
                        m_SelectedRowChangingInCode = True
                        Me.SelectedHelpTopicID = HelpTopicID.ToString

                        ' Searched first among the rows already loaded in the grid.
                        Dim ActiveRow As FENSALIX_HelpTopicRow = (TryCast(grdHelpTopics.DataTable, FENSALIX_HelpTopicDataTable)).Select.Where(Function(r As FENSALIX_HelpTopicRow) r.HelpTopicID = HelpTopicID).FirstOrDefault
                        If ActiveRow Is Nothing Then
                            ' A topic not in the grid, such as one outside the search results, is
                            ' loaded on its own by primary key into a fresh table.
                            Dim t As FENSALIX_HelpTopicDataTable = FENSALIXObjectFactory.CreateObject(Of FENSALIX_HelpTopicDataTable)
                            Dim v As FENSALIXDataViewDataSet = FENSALIXDataViewDataSet.CreateDataViewForSinglePrimaryKey(t, HelpTopicID)
                            t.SetupDefaultHelpTopicDataView(t, v)
                            t.TableAdapter.Load(t, v)
                            ActiveRow = t.Select.FirstOrDefault
                        End If

                        If ActiveRow IsNot Nothing Then
                            Dim v As FENSALIXDataViewDataSet = grdHelpTopics.DataView
                            ' An active search needs the "_search.htm" variant, generated with the
                            ' search text; otherwise the plain page is used.
                            If v.Filters.GetCountOfSearchExpressions > 0 Then
                                'Searching for something so show the entire search list
                                Dim DataChanged As Boolean = FENSALIX_HelpTopicDataTable.EnsureHelpTopicsAreUpToDate(ActiveRow, True)
                                FENSALIX_HelpTopicDataTable.EnsureHelpTopicsAreUpToDate_AlsoSearchText(ActiveRow, v)
                                ' Redirect when the page changed or the URL is not the wanted
                                ' variant. Example: a search is active and the URL ends in
                                ' "abc.htm"; url2 ends in "abc_search.htm", they differ, and the
                                ' browser is sent there.
                                Dim url2 As String = GetUrl(Url, True)
                                If Url.LocalPath <> url2 Then
                                    DataChanged = True
                                End If
                                If DataChanged = True Then
                                    webBrowserBody.Navigate(url2)
                                End If
                            Else
                                'Doing a normal hierarchy browse so show page normally
                                Dim DataChanged As Boolean = FENSALIX_HelpTopicDataTable.EnsureHelpTopicsAreUpToDate(ActiveRow, True)
                                Dim url2 As String = GetUrl(Url, False)
                                If Url.LocalPath <> url2 Then
                                    DataChanged = True
                                End If
                                If DataChanged = True Then
                                    webBrowserBody.Navigate(url2)
                                End If
                            End If
                        End If
                    Catch ex As Exception
                        Throw
                    Finally
                        m_SelectedRowChangingInCode = False
                    End Try
                End If
            End If
        End If

    End Sub

    Private Function GetUrl(Url As Uri, UseSearch As Boolean) As String
        Dim RetStr As String = Url.OriginalString
        If UseSearch Then
            If RetStr.Contains("_search.htm") = False Then
                RetStr = RetStr.Replace(".htm", "_search.htm")
            End If
        Else
            If RetStr.Contains("_search.htm") Then
                RetStr = RetStr.Replace("_search.htm", ".htm")
            End If
        End If
        Return RetStr
    End Function
    ''' <summary>
    ''' After a page is shown, for example from a clicked link, the grid selection follows it. The
    ''' flag stops the selection change from navigating again, and the grid only moves when a row is
    ''' selected and it differs.
    ''' </summary>
    Private Sub webBrowserBody_Navigated(sender As Object, e As WebBrowserNavigatedEventArgs) Handles webBrowserBody.Navigated
        Dim HelpTopicID As Guid? = FENSALIX_HelpTopicDataTable.GetHelpTopicIDFromUrl(e.Url.LocalPath)
        If HelpTopicID IsNot Nothing Then
            Try
                m_SelectedRowChangingInCode = True

                Dim ActiveRow As FENSALIX_HelpTopicRow = TryCast(grdHelpTopics.SelectedRow, FENSALIX_HelpTopicRow)
                If ActiveRow IsNot Nothing Then
                    If ActiveRow.HelpTopicID <> HelpTopicID Then
                        grdHelpTopics.FindRow(HelpTopicID, True, True)
                    End If
                End If
            Catch ex As Exception
                Throw
            Finally
                m_SelectedRowChangingInCode = False
            End Try
        End If
        ' The back button state is refreshed after every navigation, and any error reading
        ' CanGoBack is ignored.
        Try
            btnGoBack.Enabled = webBrowserBody.CanGoBack
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' The table's default view is set up first. Two row formats are added only when the view has
    ''' none yet, so repeated calls do not duplicate them: development-only rows get a blended
    ''' background, and rows that are not fixed get a format with a different flag set.
    ''' </summary>
    Public Shared Sub SetupDefaultHelpTopicDataView(ByVal t As FENSALIX_HelpTopicDataTable, ByVal v As FENSALIXDataViewDataSet)
        '-------------------------------
        'Setup the default Data View
        '-------------------------------
        t.SetupDefaultHelpTopicDataView(t, v)
        If v.Formats.Count = 0 Then
            Dim vf1 As FENSALIXDataViewDataSet = FENSALIXDataViewDataSet.CreateDataView(t)
            vf1.Filters.SetColumnFilter(t.IsDevelOnlyColumn, True)
            Dim DevOnlyBackColor As Color = CCCHSLColour.BlendColours(BrivaBexStandardAppearanceLibrary.ReadOnlyColourGridCellText, BrivaBexStandardAppearanceLibrary.ReadOnlyColourGridCell, 1.5)
            v.Formats.AddRow(Color.Empty, DevOnlyBackColor, False, False, False, vf1, "")

            Dim vf2 As FENSALIXDataViewDataSet = FENSALIXDataViewDataSet.CreateDataView(t)
            vf2.Filters.SetColumnFilter(t.IsFixedColumn, False)
            v.Formats.AddRow(Color.Empty, Color.Empty, False, True, False, vf2, "")
        End If
    End Sub

    ''' <summary>
    ''' A new instance is always created, but it is only used to look for an open help form. If one
    ''' is found, it gets the topic, which reloads it, and is activated; otherwise the new form gets
    ''' the topic before being opened as an MDI child.
    ''' </summary>
    Public Shared Sub OpenSelectedHelp(ByVal SelectedHelpTopic As String)
        Dim HelpForm As FENSALIXHelpTopicListForm = FENSALIXObjectFactory.CreateObject(Of FENSALIXHelpTopicListForm)
        Dim ExistingForm As FENSALIXHelpTopicListForm = TryCast(FENSALIXFormOpener.FindAnotherFormAlreadyOpen(HelpForm), FENSALIXHelpTopicListForm)
        If ExistingForm IsNot Nothing Then
            ExistingForm.HelpTopicToSelectByDefault = SelectedHelpTopic
            ExistingForm.Activate()
        Else
            HelpForm.HelpTopicToSelectByDefault = SelectedHelpTopic
            FENSALIXFormOpener.OpenFormMDI(HelpForm)
        End If
    End Sub

    ''' <summary>
    ''' New browser windows are always cancelled. The active element's href, when present, is handed
    ''' to Process.Start so the system's default handler opens it; elements without an href open
    ''' nothing.
    ''' </summary>
    Private Sub webBrowserBody_NewWindow(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles webBrowserBody.NewWindow
        e.Cancel = True
        Dim ActiveElement As HtmlElement = Nothing
        If webBrowserBody.Document IsNot Nothing Then
            ActiveElement = webBrowserBody.Document.ActiveElement
        End If
        If ActiveElement IsNot Nothing Then
            Dim Href As String = ActiveElement.GetAttribute("href")
            If Len(Href) > 0 Then
                System.Diagnostics.Process.Start(Href)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Search results are cleared before the base closing logic runs.
    ''' </summary>
    Protected Overrides Sub OnClosing(e As System.ComponentModel.CancelEventArgs)
        FENSALIX_HelpTopicDataTable.ClearSearchResults()

        MyBase.OnClosing(e)
    End Sub

End Class
