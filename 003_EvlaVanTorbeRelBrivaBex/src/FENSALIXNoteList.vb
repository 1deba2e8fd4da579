' A user control that lists the notes attached to the currently selected record in a grid and a
' rich text box, and raises that record's alert notes according to a shared display mode.
' RefreshNotes reads the application context and whether the Notes context panel is open and
' selected, then either binds the grid through SetupGrid or empties it through RefreshNotes_Clear
' and ClearGrid. When the grid finishes loading, grdNotes_GridRefreshed redraws the note text,
' runs DisplayAlertsIfRequired and sets the main form's Notes panel caption. Alert popups are kept
' in a queue shared by all instances, so opening one first closes any that are already open. The
' last primary key seen for each data source is remembered, so alerts are raised only when the
' selected record changes.
Imports EvlaVan.TorbeRel.VallaDor

Public Class FENSALIXNoteList
#Region "Class-level declarations"
    Implements IBrivaBexStandardAppearanceLibraryCustomAppearance

    ''' <summary>
    ''' Can be Nothing before the grid has a table. After a clear it is usually the grid's emptied
    ''' table rather than Nothing, because ClearGrid reassigns m_tblNotes whenever the grid already
    ''' holds a DataTable.
    ''' </summary>
    Protected ReadOnly Property NotesTable() As FENSALIX_NoteDataTable
        Get
            Return m_tblNotes
        End Get
    End Property

    ''' <summary>
    ''' Read from FENSALIXFeatures on every access, so a change there takes effect on the next
    ''' refresh.
    ''' </summary>
    Public Shared ReadOnly Property AlertDisplayMode As AlertDisplayMode
        Get
            Return FENSALIXFeatures.AlertDisplayMode
        End Get
    End Property
#End Region

#Region " Populate Grid "

    ''' <summary>
    ''' Rebuilds the add commands for the current record. Stale linked-note commands are removed, a
    ''' plain add-note command becomes the grid's new-record command, and each related item whose
    ''' data source supports notes gets a linked-note command in both the grid's command list and
    ''' the Add button's list. For example, two related items with one supporting notes give cmds a
    ''' count of 2 (plain plus one linked). With no related items cmds stays empty, and the plain
    ''' command is then only the button's default.
    ''' </summary>
    Protected Overridable Sub SetupCommands(ByVal ContextDataSourceID As Guid)
        'Set up additional commands that can be used to add records
        Dim commands As FENSALIXCommandList = grdNotes.GetCommands(False)

        ' Runs first so repeated setups for different records don't pile up linked-note commands
        ' from earlier selections.
        ClearGrid_Commands()

        'Firstly, add the BAU command to the grid
        Dim cmdAdd As FENSALIXAddNoteCommand = FENSALIXObjectFactory.CreateObject(Of FENSALIXAddNoteCommand)(Me)
        grdNotes.NewRecordCommand = cmdAdd

        'Next, add all the commands to the Add button
        Dim cmds As List(Of ICCCCommand) = New List(Of ICCCCommand)
        Dim oList As FENSALIXDataRow() = FENSALIXApplicationContext.GetCurrentContext.GetRelatedItems
        If oList IsNot Nothing AndAlso oList.Length > 0 Then
            cmds.Add(cmdAdd)

            For Each itm As FENSALIXDataRow In oList
                ' Items with no table or no definition row make the condition Nothing, which If
                ' treats as False, so those items are skipped.
                If itm.Table?.DataSourceDefinitionRow?.SupportsNotes Then
                    Dim cmd As FENSALIXAddLinkedNoteCommand = FENSALIXObjectFactory.CreateObject(Of FENSALIXAddLinkedNoteCommand)(Me)
                    cmd.InitialiseCommand(itm)
                    ' Registering the command in the grid's own list is what ClearGrid_Commands
                    ' later finds by type and removes.
                    commands.EnsureCommandIsAdded(cmd)
                    cmds.Add(cmd)
                End If
            Next
        End If

        ' One style is used when the button carries a command list and the other when the list is
        ' empty; the numeric values are cast straight to the enum.
        If cmds.Count > 0 Then
            btnAddCmd.ButtonStyle = CType(2, Janus.Windows.EditControls.ButtonStyle)
        Else
            btnAddCmd.ButtonStyle = CType(1, Janus.Windows.EditControls.ButtonStyle)
        End If
        btnAddCmd.DefaultCommand = grdNotes.NewRecordCommand
        btnAddCmd.SetCommands(grdNotes, cmds)

        ' One-time layout: the grid's delete and bulk-update buttons are moved into pnlGrid and
        ' pnlMain gets its fixed set of controls. The flag stops this from running again, because
        ' after the first pass the controls already have their new parents.
        If Not blnHasBeenSetup Then
            Dim cmdDelete As FENSALIXCommandButton = TryCast(grdNotes.DeleteButton, FENSALIXCommandButton)

            cmdDelete.StandardButtonSize = StandardButtonSize.RegularCustomWidth
            cmdDelete.Width = 80
            cmdDelete.Margin = New Padding(0, 0, 3, 3)

            ' Clearing first keeps the controls from being added twice. RefreshNotes adds the same
            ' set if pnlMain is ever empty.
            pnlMain.Controls.Clear()
            pnlMain.Controls.AddRange(New Control() {btnAddCmd, btnBulkAdd, btnAllMyNotes, grdNotes.DataViewPickerControl})

            ' Detaching both buttons from the grid's container before adding them to pnlGrid means
            ' each one has a single parent.
            cmdDelete.Parent = Nothing
            grdNotes.btnBulkUpdates.Parent = Nothing

            pnlGrid.Controls.Add(cmdDelete)
            pnlGrid.Controls.Add(grdNotes.btnBulkUpdates)

            blnHasBeenSetup = True
        End If
    End Sub
#End Region

#Region "Notes Displayed in Popup"

    ''' <summary>
    ''' Now handles different actions depending on the AlertdisplayMode
    ''' </summary>
    ''' <remarks></remarks>
    Protected Overridable Sub DisplayAlertsIfRequired()
        ' This exit, and the one below for a missing table, also skip the update of
        ' m_PreviousContextPKValues at the end. The remembered key for the data source therefore
        ' keeps its older value.
        If AlertDisplayMode = AlertDisplayMode.NeverShowPopup Then
            RemoveAnyNotesPopup()
            Exit Sub
        End If

        If m_tblNotes Is Nothing Then
            Exit Sub
        End If

        Dim ContextHasChanged As Boolean = False

        Dim c As ICCCApplicationContext = FENSALIXApplicationContext.GetCurrentContext

        Dim CurrentRow As FENSALIXDataRow = Nothing
        If c IsNot Nothing Then
            CurrentRow = c.GetSelectedItem()
        End If

        Dim CurrentContextPrimaryKeyValue As String = Nothing
        Dim CurrentContextDataSourceID As Guid? = Nothing
        If CurrentRow IsNot Nothing Then
            ' The key is compared as a string so keys of any type can be held in one dictionary
            ' per data source.
            CurrentContextPrimaryKeyValue = CurrentRow.RowPrimaryKey.ToString()

            CurrentContextDataSourceID = CurrentRow.Table.DataSourceID
        End If

        Dim PreviousContextPrimaryKeyValue As String = Nothing
        ' Keys are remembered per data source, so moving from data source A key 5 to another data
        ' source and back to A key 5 is not a change and doesn't raise the alerts again. The first
        ' visit to a data source compares against Nothing.
        If m_PreviousContextPKValues.ContainsKey(CurrentContextDataSourceID.GetValueOrDefault()) Then
            PreviousContextPrimaryKeyValue = m_PreviousContextPKValues(CurrentContextDataSourceID.GetValueOrDefault())
        End If
        If CurrentContextPrimaryKeyValue <> PreviousContextPrimaryKeyValue Then
            ContextHasChanged = True
        End If

        ' When there are no alert notes, any open popup is closed, but the key is still recorded
        ' below.
        Dim AlertNotes() As FENSALIX_NoteRow = m_tblNotes.SelectOrderedAlerts
        If AlertNotes IsNot Nothing AndAlso AlertNotes.Length > 0 Then
            Dim frm As Form = Me.FindForm
            Dim ctl As FENSALIXNoteList = Me
            ' When the Notes panel isn't open and selected, the owner form and control are passed
            ' to the message calls as Nothing.
            If GetAreContextPanelsOpenAndIsThisOneSelected() = False Then
                'If the context panels are not open, they aren't active to keep our dialogs attached to them
                frm = Nothing
                ctl = Nothing
            End If

            ' Alerts are raised only on a change of record, so reloading the same record (for
            ' example after editing a note) doesn't prompt again.
            If ContextHasChanged = True Then
                ' SingleDialogPopup asks before opening the popup, and ShowMessageOnly shows a
                ' fading message pointing to the panel. Any other mode, including
                ' ShowInNotesPanelOnly, opens the popup directly. With 3 alerts the question reads
                ' "There are 3 alerts, would you like to view them now?".
                If AlertDisplayMode = AlertDisplayMode.SingleDialogPopup Then
                    If FENSALIXMessagePresentation.ShowAskQuestion("There are " & AlertNotes.Length.ToString & " alerts, would you like to view them now?", "See Alert Notes?", frm, ctl) Then
                        DisplayAlertNotesInPopup(AlertNotes)
                    End If
                ElseIf AlertDisplayMode = AlertDisplayMode.ShowMessageOnly Then
                    FENSALIXMessagePresentation.ShowMessage("There are " & AlertNotes.Length.ToString & " alerts for you to view for this record." & vbCrLf & "(See Notes Context Panel)",
                                                       "Alert Notes present", frm, ctl, MessageIconType.InfoMessage, MessageType.FadingMessage)
                Else
                    DisplayAlertNotesInPopup(AlertNotes)
                End If
            End If
        Else
            RemoveAnyNotesPopup()
        End If
        ' Recorded after processing, whether or not any alerts were found, so the next call
        ' compares against this record.
        m_PreviousContextPKValues(CurrentContextDataSourceID.GetValueOrDefault()) = CurrentContextPrimaryKeyValue
    End Sub

    ''' <summary>
    ''' Per-instance map from data source ID to the primary key string last handled by
    ''' DisplayAlertsIfRequired.
    ''' </summary>
    Dim m_PreviousContextPKValues As New Dictionary(Of Guid, String)

#End Region

#Region "Set Grid Properties"

    ''' <summary>
    ''' Set once the one-time panel layout in SetupCommands has been done.
    ''' </summary>
    Dim blnHasBeenSetup As Boolean = False

#End Region

#Region "Set Focus and Blur"

    ''' <summary>
    ''' Working notes table shared by the refresh, text, count and alert methods, which check it for
    ''' Nothing before reading it.
    ''' </summary>
    Private m_tblNotes As FENSALIX_NoteDataTable
    Private m_vNotesSummary As FENSALIXDataViewDataSet

#End Region

#Region " Form Methods "

    ''' <summary>
    ''' Decides whether notes should be loaded for the current context. Under NeverShowPopup or
    ''' ShowInNotesPanelOnly, notes load only if the context asks for them and the Notes panel is
    ''' open and selected; other modes need only the context's request. A grid context (several
    ''' rows) clears the notes and offers bulk add. A single row is bound at once when the panel is
    ''' selected, and otherwise only if the table reports alert notes for the row.
    ''' </summary>
    Public Overridable Sub RefreshNotes()
        If btnBulkAdd.Image Is Nothing Then btnBulkAdd.Image = BrivaBexResourcesLibrary.NewRecord

        Dim context As ICCCApplicationContext = FENSALIXApplicationContext.GetCurrentContext
        Dim currentRow As FENSALIXDataRow = Nothing
        Dim shouldRefreshNotes As Boolean = False
        ' Only a context of type HasContext supplies a selected row and the display flag; any
        ' other context leaves shouldRefreshNotes False.
        If context IsNot Nothing AndAlso FENSALIXApplicationContext.GetContextType(context) = ContextType.HasContext Then
            currentRow = context.GetSelectedItem
            shouldRefreshNotes = context.ShouldDisplayNotes
        End If

        'Are other context panels open for the active context?
        Dim isRootContext = GetAreContextPanelsOpenAndIsThisOneSelected()

        If AlertDisplayMode = AlertDisplayMode.NeverShowPopup Then
            ' If(shouldRefreshNotes, isRootContext, False) is the same as shouldRefreshNotes
            ' AndAlso isRootContext, and both modes apply it in the same way.
            shouldRefreshNotes = If(shouldRefreshNotes, isRootContext, False)
        ElseIf AlertDisplayMode = AlertDisplayMode.ShowInNotesPanelOnly Then
            shouldRefreshNotes = If(shouldRefreshNotes, isRootContext, False)
        End If

        If shouldRefreshNotes Then
            If context.IsGrid Then
                btnBulkAdd.Visible = True

                RemoveAnyNotesPopup()

                'Set both richtext colours
                txtRTFNotes.BackColor = Color.LightYellow
                Panel1.BackColor = txtRTFNotes.BackColor

                ' m_tblNotes is set to Nothing before RefreshNotesText so the text box is cleared,
                ' and ClearGrid may then reassign it to the emptied grid table.
                m_tblNotes = Nothing
                RefreshNotesText()
                ClearGrid()

                grpShow.Enabled = False
            Else
                If currentRow IsNot Nothing Then
                    btnBulkAdd.Visible = False

                    'Set both richtext colours
                    txtRTFNotes.BackColor = Color.LightYellow
                    Panel1.BackColor = txtRTFNotes.BackColor

                    grpShow.Enabled = True
                    ' The grid's table is fetched before the alert check below, which calls a
                    ' method on it.
                    m_tblNotes = grdNotes.GetTable(Of FENSALIX_NoteDataTable)

                    'To optimise using new functionality on server:
                    ' . Check the last note and time that you last viewed the notes while in the same context
                    If isRootContext Then
                        ' When the Notes panel is the one shown, the grid is bound even if there
                        ' are no alerts, so the user sees every note.
                        SetupGrid(context, currentRow) 'if the detail panel is open then we need it to appear anwyay.
                    Else
                        ' When the panel is not shown, the full grid load happens only when alert
                        ' notes exist; otherwise the control is cleared.
                        If m_tblNotes.GetHasAlertNotes(m_vNotesSummary, currentRow, context.GetRelatedItems) Then
                            SetupGrid(context, currentRow)
                        Else
                            'No alert notes, don't refresh the grid
                            RefreshNotes_Clear()
                        End If
                    End If
                Else
                    btnBulkAdd.Visible = False

                    RefreshNotes_Clear()
                End If
            End If
        Else
            btnBulkAdd.Visible = False
            RefreshNotes_Clear()
        End If

        If btnAllMyNotes.Image Is Nothing Then btnAllMyNotes.Image = BrivaBexResourcesLibrary.Notes

        ' Restores the button row when pnlMain is empty, for example before SetupCommands has done
        ' its one-time layout.
        If pnlMain.Controls.Count = 0 Then
            'Candidate Commands and view picker
            pnlMain.Controls.AddRange(New Control() {btnAddCmd, btnBulkAdd, btnAllMyNotes, grdNotes.DataViewPickerControl})
        End If
    End Sub

    ''' <summary>
    ''' Returns True only when the main form is a CCCbaseMainForm, its context panel is open and the
    ''' Notes page is the selected one; any other main form gives False.
    ''' </summary>
    Protected Overridable Function GetAreContextPanelsOpenAndIsThisOneSelected() As Boolean
        Dim retValue As Boolean
        Dim mf As CCCbaseMainForm = TryCast(BrivaBexLibrary.MainForm, CCCbaseMainForm)
        If mf IsNot Nothing AndAlso mf.PanelIsOpen Then
            'If the context panels are open, only put alerts in them if this child is selected in the panels.

            retValue = (mf.SelectedPanel = CCCbaseMainForm.CCCPanelPage.Notes)
        Else
            retValue = False
        End If
        Return retValue
    End Function

    ''' <summary>
    ''' When refreshing notes we're clearing out the notes and hiding the buttons.
    ''' </summary>
    ''' <remarks></remarks>
    Protected Overridable Sub RefreshNotes_Clear()
        ' The WhiteSmoke background marks the empty state, against the LightYellow used when notes
        ' can be shown. The steps run in the same order as the grid-context branch of
        ' RefreshNotes.
        RemoveAnyNotesPopup()

        'Set both richtext colours
        txtRTFNotes.BackColor = Color.WhiteSmoke
        Panel1.BackColor = txtRTFNotes.BackColor

        m_tblNotes = Nothing
        RefreshNotesText()
        ClearGrid()

        grpShow.Enabled = False
    End Sub

    ''' <summary>
    ''' Empties and disables the grid. The table is cleared in place and marked as loaded, the grid
    ''' is unbound, linked commands are removed, and the Add button is left with no default and an
    ''' empty command list.
    ''' </summary>
    Protected Overridable Sub ClearGrid()
        'Only clear out datatable if already exists, to avoid exception while trying to access grid.DataBase.Name on a nothing when app launches for the 
        ' first time and a current context has not yet been set.
        If grdNotes.DataTable IsNot Nothing Then
            m_tblNotes = grdNotes.GetTable(Of FENSALIX_NoteDataTable)
            m_tblNotes.Clear()
            m_tblNotes.HasLoadedData = True
            grdNotes.DataGrid.SetDataBinding(Nothing, "")
        End If

        ClearGrid_Commands()

        grdNotes.NewRecordCommand.IsEnabled = False
        grdNotes.NewRecordCommand.IsVisible = False
        grdNotes.Enabled = False
        grdNotes.DataViewPickerControl.Enabled = False
        pnlGrid.Enabled = False

        grdNotes.SetupMenu()
        btnAddCmd.DefaultCommand = Nothing
        btnAddCmd.SetCommands(grdNotes, New List(Of ICCCCommand))
    End Sub

    ''' <summary>
    ''' Takes a snapshot array so commands can be removed from the list during the loop. Only
    ''' linked-note commands are removed, and the plain add command stays.
    ''' </summary>
    Protected Overridable Sub ClearGrid_Commands()
        'Find all the related commands versions and remove them
        Dim commands As FENSALIXCommandList = grdNotes.GetCommands(False)
        If commands IsNot Nothing AndAlso commands.Count <> 0 Then
            For Each cmd As ICCCCommand In commands.ToArray
                If TypeOf cmd Is FENSALIXAddLinkedNoteCommand Then
                    commands.Remove(cmd)
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' Binds the grid to the notes of currentRow. Steps: enable the grid, get its table with
    ''' permission filtering and reloads allowed, set up the view columns on first use only, rebuild
    ''' the add commands, load the view for the row, current user and related items, bind, and then
    ''' initialise the view picker on first use only.
    ''' </summary>
    Protected Overridable Sub SetupGrid(ByVal context As ICCCApplicationContext,
                                        ByVal currentRow As FENSALIXDataRow)
        grdNotes.Enabled = True

        grdNotes.NewRecordCommand.IsEnabled = True
        grdNotes.NewRecordCommand.IsVisible = True
        pnlGrid.Enabled = True

        ' The view picker stays disabled even while the grid is enabled.
        grdNotes.DataViewPickerControl.Enabled = False

        m_tblNotes = grdNotes.GetTable(Of FENSALIX_NoteDataTable)
        m_tblNotes.OnlyLoadRowsUserHasPermissionsFor = True
        m_tblNotes.AllowReloadData = True

        Dim view As FENSALIXDataViewDataSet = grdNotes.GetView(m_tblNotes)
        ' Read once before binding, so the column setup and the picker initialisation after
        ' SetDataSource both use the same value.
        Dim HasBeenInitialised As Boolean = grdNotes.GetHasBeenInitialised
        If Not HasBeenInitialised Then
            view.Columns.AddAllColumns(False, False)
            ' First-time columns: Note is 100 wide, and Info is 30 wide with an indicator icon.
            ' Rows are sorted by created date, newest first.
            view.Columns.EnsureColumnIsSelected(True, False, m_tblNotes.NoteColumn).ColumnWidth = 100
            Dim c As FENSALIX_DataView_ColumnRow = view.Columns.EnsureColumnIsSelected(True, False, m_tblNotes.NoteInfoColumn)
            c.UseIndicatorIcon = True
            c.Caption = "Info"
            c.ColumnWidth = 30
            view.SortOrders.SetColumnsSortOrder(SortDirection.Descending, m_tblNotes.CreatedDateColumn)
        End If

        SetupCommands(context.DataSourceID)

        'Update grid with data
        m_tblNotes.UpdateDataViewForDataRow(view, currentRow, FENSALIXAuthenticationLibrary.GetCurrentUserName(Nothing),
                    FENSALIX_SystemUserDataTable.CurrentSystemUserID, context.GetRelatedItems)
        grdNotes.SetDataSource(m_tblNotes, view, True)
        grdNotes.SetupMenu()
        If Not HasBeenInitialised Then
            grdNotes.DataViewPickerControl.Initialise(m_tblNotes, view, grdNotes)

        End If
    End Sub

    ''' <summary>
    ''' Runs on GridLoaded. The order matters: the text and alerts read the freshly loaded
    ''' m_tblNotes, and the caption's count waits for the load to finish.
    ''' </summary>
    Private Sub grdNotes_GridRefreshed(sender As Object, e As EventArgs) Handles grdNotes.GridLoaded
        ' The grid's view picker was moved onto this panel (the grid's buttons panel is hidden), so its count is given here.
        grdNotes.DataViewPickerControl.RecordCount = grdNotes.RecordCount
        RefreshNotesText()
        DisplayAlertsIfRequired()

        Dim mf As CCCbaseMainForm = TryCast(BrivaBexLibrary.MainForm, CCCbaseMainForm)
        If mf IsNot Nothing Then
            mf.pnlNotes.Text = PanelPageCaption
        End If
    End Sub

    ''' <summary>
    ''' Cancels the grid's reload of a single row and rebinds the whole grid for the current
    ''' selection, so the alerts, commands and caption are worked out again.
    ''' </summary>
    Private Sub grdNotes_ReloadingSingleRow(sender As Object, e As FENSALIXDataRowLoadEventArgs) Handles grdNotes.ReloadingSingleRow
        e.Cancel = True

        SetupGrid(FENSALIXApplicationContext.GetCurrentContext, FENSALIXApplicationContext.GetCurrentContext.GetSelectedItem)
    End Sub

    ''' <summary>
    ''' Waits for any load in progress so the count matches the grid; it is 0 when there is no
    ''' table.
    ''' </summary>
    Protected Overridable ReadOnly Property CountOfNotes As Integer
        Get
            grdNotes.WaitForDataToLoad()

            If m_tblNotes IsNot Nothing Then
                Return m_tblNotes.Count
            Else
                Return 0
            End If
        End Get
    End Property

    ''' <summary>
    ''' Get the number of NotesTable Rows that have a 'due date' set and are active (complete = false)
    ''' </summary>
    ''' <returns></returns>
    Protected Overridable Function GetNumberOfTODOItemsFromLoadedList() As Integer
        'This count of the number of ToDo items available will be useful in some applications where we want
        'to indicate with a traffic-light in the notes tab page if there are ToDo notes for the selected row.

        grdNotes.WaitForDataToLoad()

        ' A note counts as a to-do when it has a due date and IsComplete is either unset or 0. For
        ' example, notes (due, unset), (due, 1) and (no due date) give a count of 1.
        If m_tblNotes IsNot Nothing AndAlso m_tblNotes.Count > 0 Then
            Dim NumberOfToDoItems As Integer = 0
            For Each blah As FENSALIX_NoteRow In m_tblNotes
                If blah.DueDate.HasValue Then
                    'This is a ToDo item
                    'Check that it is also active (ie: IsComplete = False)
                    If Not blah.IsComplete.HasValue OrElse blah.IsComplete.Value = 0 Then
                        NumberOfToDoItems += 1
                    End If
                End If
            Next
            Return NumberOfToDoItems
        Else
            Return 0
        End If
    End Function

    ''' <summary>
    ''' Get a text list of characters to indicate how many ToDo items are identified
    ''' in the notesTable (via the GetNumberOfTODOItemsFromLoadedList function)
    ''' </summary>
    ''' <returns></returns>
    Protected Overridable Function GetStarsToIndicateTODOItems() As String
        ' One star per open to-do item, so 2 items give "**" and none gives no stars.
        Dim ToDOItems As New Text.StringBuilder
        Dim NumberOfToDoItems As Integer = GetNumberOfTODOItemsFromLoadedList()
        For i As Integer = 1 To NumberOfToDoItems
            ToDOItems.Append("*")
        Next
        Return (ToDOItems.ToString)
    End Function

    ''' <summary>
    ''' Shows the note count and to-do stars only for a single-record context. NeverShowPopup never
    ''' shows them, ShowInNotesPanelOnly shows them only when the Notes panel is open and selected,
    ''' and other modes always do. With 4 notes and 2 to-dos on record X the caption is "Notes (4**)
    ''' for 'X'". A grid context, or no context at all, gives just "Notes".
    ''' </summary>
    Public ReadOnly Property PanelPageCaption As String
        Get
            Dim ContextPanelPageCaption As String
            Dim context As ICCCApplicationContext = FENSALIXApplicationContext.GetCurrentContext
            If context Is Nothing Then
                ContextPanelPageCaption = "Notes"
            Else
                If context.IsGrid = False Then
                    Dim ShouldBeShowing As Boolean = True

                    'Are other context panels open for the active context?
                    Dim isRootContext = GetAreContextPanelsOpenAndIsThisOneSelected()

                    If AlertDisplayMode = AlertDisplayMode.NeverShowPopup Then
                        ShouldBeShowing = False
                    ElseIf AlertDisplayMode = AlertDisplayMode.ShowInNotesPanelOnly Then
                        ShouldBeShowing = If(ShouldBeShowing, isRootContext, False)
                    End If

                    If ShouldBeShowing Then
                        ContextPanelPageCaption = "Notes (" & CountOfNotes.ToString &
                                               GetStarsToIndicateTODOItems() & ") for '" & context.ContextDescription & "'"
                    Else
                        ContextPanelPageCaption = "Notes for '" & context.ContextDescription & "'"

                    End If
                Else
                    ContextPanelPageCaption = "Notes"
                End If
            End If
            Return ContextPanelPageCaption
        End Get
    End Property

#Region " Show Notes "
    ''' <summary>
    ''' optAll chooses between all notes and alert notes only, both in the table's own order. With
    ''' no table the text box is simply cleared.
    ''' </summary>
    Protected Overridable Sub RefreshNotesText()
        'RichTextBox
        If m_tblNotes IsNot Nothing Then
            If optAll.Checked Then
                AddNoteText(txtRTFNotes, m_tblNotes.SelectOrdered)
            Else
                AddNoteText(txtRTFNotes, m_tblNotes.SelectOrderedAlerts)
            End If
        Else
            txtRTFNotes.Clear()
        End If
    End Sub

    Protected Overridable Sub AddNoteText(ByVal RichTextBox As RichTextBox,
                                          ByVal Notes() As FENSALIX_NoteRow)
        AddTextForNotes(RichTextBox, Notes)
    End Sub

    ''' <summary>
    ''' Shared so other code can render notes the same way. The selection colours are set before
    ''' each AppendText so the appended text takes them. A note without a colour uses the box's own
    ''' background, and a stored colour is read as an ARGB integer. The caret goes back to the start
    ''' at the end.
    ''' </summary>
    Public Shared Sub AddTextForNotes(ByVal RichTextBox As RichTextBox,
                                      ByVal Notes() As FENSALIX_NoteRow)
        RichTextBox.Clear()
        For Each dtrNote As FENSALIX_NoteRow In Notes
            Dim StringToAdd As String = dtrNote.Table.GetNoteTextForRow(dtrNote)

            If Not dtrNote.Colour.HasValue Then
                RichTextBox.SelectionBackColor = RichTextBox.BackColor
            Else
                RichTextBox.SelectionBackColor = Color.FromArgb(dtrNote.Colour.Value)
            End If
            RichTextBox.SelectionColor = Color.Black

            RichTextBox.AppendText(StringToAdd)
        Next
        RichTextBox.SelectionStart = 0
    End Sub
#End Region

    ''' <summary>
    ''' Fills in a new note's data source, primary key (converted to string) and description from
    ''' the selected row. With no context or no selected row the defaults are left unset.
    ''' </summary>
    Private Sub grdNotes_CustomDefaultValues(sender As Object, e As FENSALIXDataRowEventArgs) Handles grdNotes.CustomDefaultValues
        Dim dr As FENSALIX_NoteRow = e.Row

        Dim c As ICCCApplicationContext = FENSALIXApplicationContext.GetCurrentContext
        If c IsNot Nothing Then
            Dim CurrentRow As FENSALIXDataRow = c.GetSelectedItem()
            If CurrentRow IsNot Nothing Then
                dr.DataSourceID = c.DataSourceID
                dr.RowPrimaryKeyValue = FENSALIXDataTypeConverter.Convert(Of String)(CurrentRow.RowPrimaryKey)
                dr.RowDescription = CurrentRow.GetRowDescription
            End If
        End If
    End Sub

#Region "Notes popup"
    ''' <summary>
    ''' Display alert notes in a popup
    ''' </summary>
    ''' <param name="Notes"></param>
    ''' <remarks></remarks>
    Public Overridable Sub DisplayAlertNotesInPopup(ByVal Notes() As FENSALIX_NoteRow)
        ' Closes earlier popups, then queues the new viewer before showing it so that
        ' RemoveAnyNotesPopup can close it later. The viewer is placed at the top left within the
        ' main form. Any exception while placing or showing it is caught and ignored.
        Dim FENSALIXNoteViewer As FENSALIXNoteViewer = FENSALIXObjectFactory.CreateObject(Of FENSALIXNoteViewer)(Me)
        FENSALIXNoteViewer.Initialise(Notes)

        Try
            RemoveAnyNotesPopup()
            m_OpenNoteForms.Enqueue(FENSALIXNoteViewer)
            FENSALIXFormLibrary.MoveFormWithinOwner(FENSALIXNoteViewer, BrivaBexLibrary.MainForm, AnchorStyles.Top Or AnchorStyles.Left, False)
            FENSALIXNoteViewer.Show(BrivaBexLibrary.MainForm)
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Shared, so any instance's RemoveAnyNotesPopup closes popups opened by any other instance.
    ''' </summary>
    Private Shared m_OpenNoteForms As New Queue(Of Form)

    ''' <summary>
    ''' Dequeues and closes each popup until the queue is empty.
    ''' </summary>
    Public Sub RemoveAnyNotesPopup()
        While m_OpenNoteForms.Count > 0
            m_OpenNoteForms.Dequeue.Close()
        End While
    End Sub

#End Region

#End Region

    ''' <summary>
    ''' If an All My Notes form is already open it is reused, and its data source filter is set to
    ''' the current context. Without a context a new form opens with no preset filter.
    ''' </summary>
    Private Sub btnAllMyNotes_Click(sender As Object, e As EventArgs) Handles btnAllMyNotes.Click
        Dim frm As FENSALIXAllMyNotes = FENSALIXObjectFactory.CreateObject(Of FENSALIXAllMyNotes)(Me)

        Dim c As ICCCApplicationContext = FENSALIXApplicationContext.GetCurrentContext
        If c IsNot Nothing Then
            Dim frmFound As FENSALIXAllMyNotes = TryCast(FENSALIXFormOpener.FindAnotherFormAlreadyOpen(frm), FENSALIXAllMyNotes)
            If frmFound IsNot Nothing Then
                frm = frmFound
            End If
            frm.cboDataSource.SelectedValue = c.DataSourceID
        End If

        FENSALIXFormOpener.OpenFormMDI(frm)
    End Sub

    Private Sub optAll_CheckedChanged(sender As Object, e As EventArgs) Handles optAll.CheckedChanged
        ' Created guards against refreshing the text when the option changes before the control's
        ' handle exists.
        If Created Then
            RefreshNotesText()
        End If
    End Sub

    ''' <summary>
    ''' Builds one note row in a new dataset for the current data source and the focused row's key,
    ''' described by the selection size; for example, 3 selected rows give "3 selected item(s)". All
    ''' the selected rows are then passed to the details form, which opens modally.
    ''' </summary>
    Private Sub btnBulkAdd_MouseClick(sender As Object, e As MouseEventArgs) Handles btnBulkAdd.MouseClick
        Dim c As ICCCApplicationContext = FENSALIXApplicationContext.GetCurrentContext
        If c IsNot Nothing Then
            Dim selectedRows() As FENSALIXDataRow = c.GetItems

            Dim CurrentRow As FENSALIXDataRow = c.GetSelectedItem
            If CurrentRow IsNot Nothing Then
                Dim frm As FENSALIXNoteDetails = FENSALIXObjectFactory.CreateObject(Of FENSALIXNoteDetails)(Me)

                Dim FENSALIXNoteDS As FENSALIXNoteDataSet = FENSALIXObjectFactory.CreateObject(Of FENSALIXNoteDataSet)(Me)
                Dim tblNotes As FENSALIX_NoteDataTable = FENSALIXNoteDS.Note
                Dim drNote As FENSALIX_NoteRow = tblNotes.NewRow

                drNote.DataSourceID = c.DataSourceID
                Dim DS As FENSALIXDataSourceDataSet = FENSALIXMetaData.FindDataSource(c.DataSourceID)
                drNote.DataSource = DS.DataSourceRow.Caption
                drNote.RowPrimaryKeyValue = FENSALIXDataTypeConverter.Convert(Of String)(CurrentRow.RowPrimaryKey)
                drNote.RowDescription = selectedRows.Length.ToString & " selected item(s)"
                tblNotes.AddRow(drNote)

                frm.RowsForBulkAdd = selectedRows
                frm.InitialiseFormForDataRowCore(drNote, False)
                FENSALIXFormOpener.OpenFormModal(frm)
            End If
        End If
    End Sub

    ''' <summary>
    ''' The library's standard appearance is applied first so the border and background set after it
    ''' take precedence.
    ''' </summary>
    Public Sub SetStandardAppearance() Implements IBrivaBexStandardAppearanceLibraryCustomAppearance.SetStandardAppearance
        BrivaBexStandardAppearanceLibrary.SetStandardFormAppearanceOnChildControls(Me)
        txtRTFNotes.BorderStyle = BorderStyle.None
        Me.BackColor = BrivaBexStandardAppearanceLibrary.ControlBackgroundColour
    End Sub
End Class
