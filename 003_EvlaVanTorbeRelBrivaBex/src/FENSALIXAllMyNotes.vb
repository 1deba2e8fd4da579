' Shows a grid of notes that the user can narrow by author, alert or to-do status and data source.
' OnLoad fixes the "my notes only" checkbox from a permission check, fills the data source combo,
' then loads the grid once and marks the form as loaded. UpdateGrid takes the note table and view
' from the grid, lets UpdateDataView rebuild the filters from the current controls, and binds the
' result. The radio buttons, checkbox and combo refresh the grid only after loading has finished.
Imports EvlaVan.TorbeRel.VallaDor

Public Class FENSALIXAllMyNotes

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub

    ''' <summary>
    ''' Read only in OnLoad, so it must be set before the form loads, and it is ignored when the
    ''' user lacks the permission to see other users' notes.
    ''' </summary>
    Private _ShowOnlyMyNotesByDefaultWhenFormOpens As Boolean = True
    Public Property ShowOnlyMyNotesByDefaultWhenFormOpens() As Boolean
        Get
            Return _ShowOnlyMyNotesByDefaultWhenFormOpens
        End Get
        Set(value As Boolean)
            _ShowOnlyMyNotesByDefaultWhenFormOpens = value
        End Set
    End Property

    ''' <summary>
    ''' Not cached: OnLoad and UpdateDataView each query the permission library for the current user
    ''' on every access.
    ''' </summary>
    Private ReadOnly Property CanShowOtherUsersNotes() As Boolean
        Get
            Return FENSALIXPermissionsLibrary.DoesUserHavePermission(FENSALIXAuthenticationLibrary.GetCurrentUserName(Nothing), "AllowViewNotesFromOtherUsers", "Allow", "Action", True)
        End Get
    End Property

    ''' <summary>
    ''' Set only at the end of OnLoad, so handlers fired while OnLoad sets the checkbox do not load
    ''' the grid before the combo lookup exists.
    ''' </summary>
    Private m_blnHasLoaded As Boolean = False

    Protected Overrides Sub OnLoad(ByVal e As EventArgs)

        MyBase.OnLoad(e)

        ' Without the permission the checkbox is forced on and locked, and UpdateDataView repeats
        ' the check rather than trusting the checkbox alone.
        If CanShowOtherUsersNotes Then
            chkMyNotesOnly.Checked = ShowOnlyMyNotesByDefaultWhenFormOpens
            chkMyNotesOnly.Enabled = True
        Else
            chkMyNotesOnly.Checked = True
            chkMyNotesOnly.Enabled = False
        End If

        Dim tblDataSource As FENSALIX_DataSourceDataTable
        tblDataSource = FENSALIXObjectFactory.CreateObject(Of FENSALIX_DataSourceDataTable)(Me)
        Dim v As FENSALIXDataViewDataSet
        v = FENSALIXDataViewDataSet.CreateDataViewDefault(tblDataSource, True)
        Dim c As FENSALIX_DataView_ColumnRow
        c = v.Columns.EnsureColumnIsSelected(True, False, tblDataSource.DataSourceTotalNoteCountColumn)
        c.Caption = "Notes"
        c.ColumnWidth = 45

        ' The combo lists only data sources whose SupportsNotes column is True.
        v.Filters.SetColumnFilter(tblDataSource.SupportsNotesColumn, True)
        Dim lkp As New FENSALIXLookup(tblDataSource, v, tblDataSource.DataSourceIDColumn)
        cboDataSource.Lookup = lkp

        ' This first load runs after the lookup is assigned because UpdateDataView reads
        ' cboDataSource.SelectedValue.
        UpdateGrid(True)

        m_blnHasLoaded = True

    End Sub


    Protected Overridable Sub UpdateGrid(ByVal ForceReload As Boolean)

        Dim blnShowMyNotesOnly As Boolean

        blnShowMyNotesOnly = chkMyNotesOnly.Checked

        'Note: Loads all notes -- user can only see them if permissions exist
        Dim tblNote As FENSALIX_NoteDataTable
        tblNote = Grid.GetTable(Of FENSALIX_NoteDataTable)()
        tblNote.OnlyLoadRowsUserHasPermissionsFor = True


        Dim view As FENSALIXDataViewDataSet
        view = Grid.GetView(tblNote)


        ' Default columns are chosen only on the first initialisation, so later refreshes leave
        ' the current column selection as it is.
        If Not Grid.GetHasBeenInitialised() Then
            view.Columns.EnsureColumnsAreSelected(True, False, _
                tblNote.CreatedDateColumn, tblNote.CreatedByColumn, _
               tblNote.IsAlertColumn, tblNote.IsConfidentialColumn, tblNote.DataSourceColumn, tblNote.RowDescriptionColumn, tblNote.NoteColumn, tblNote.DueDateColumn)
        End If

        UpdateDataView(tblNote, view, blnShowMyNotesOnly)

        Grid.SetDataSource(tblNote, view)

    End Sub

    Protected Overridable Sub UpdateDataView(ByVal tbl As FENSALIX_NoteDataTable, ByVal v As FENSALIXDataViewDataSet, ByVal ShowMyNotesOnly As Boolean)

        Dim v1 As FENSALIXDataViewDataSet

        Call FENSALIXCheck.CheckNotNothing(v, "View")
        Call FENSALIXCheck.CheckNotNothing(tbl, "Table")

        ' Removing the earlier non-user expressions first keeps repeated refreshes from stacking
        ' filters while leaving expressions the user added.
        v.Filters.RemoveAllNonUserExpressions()

        ' Other users' notes appear only with the permission and the checkbox cleared; they are
        ' sorted by data source, then newest first.
        If CanShowOtherUsersNotes AndAlso (Not ShowMyNotesOnly) Then
            tbl.UpdateDataViewForAllNotes(v, FENSALIXAuthenticationLibrary.GetCurrentUserName(Nothing), FENSALIX_SystemUserDataTable.CurrentSystemUserID)
            v.SortOrders.Clear()
            v.SortOrders.SetColumnsSortOrder(SortDirection.Ascending, tbl.DataSourceColumn)
            v.SortOrders.SetColumnsSortOrder(SortDirection.Descending, tbl.CreatedDateColumn)
        Else
            ' Builds CreatedBy = current user AND (AssignedTo blank OR AssignedTo = current user
            ' ID); a note the user wrote but assigned to someone else is left out.
            v.Filters.StartBracketBlock()
            v.Filters.AddRow(LogicAndOr.[And], tbl.CreatedByColumn, FilterOperator.OperatorEquals, FENSALIXAuthenticationLibrary.GetCurrentUserName(Nothing))
            v.Filters.StartBracketBlock()
            v.Filters.AddRow(LogicAndOr.And, tbl.AssignedToSystemUserIDColumn, FilterOperator.OperatorIsBlank)
            v.Filters.AddRow(LogicAndOr.Or, tbl.AssignedToSystemUserIDColumn, FilterOperator.OperatorEquals, FENSALIX_SystemUserDataTable.CurrentSystemUserID)
            v.Filters.EndBracketBlock()
            v.Filters.EndBracketBlock()
            v.SortOrders.SetColumnsSortOrder(SortDirection.Descending, tbl.CreatedDateColumn)
        End If


        v1 = v

        ' Alerts shows notes whose IsAlert is True whatever their completion, To-do shows
        ' incomplete notes whatever their alert flag, and All drops both filters.
        If optAlertsOnly.Checked Then
            v1.Filters.SetColumnFilter(tbl.IsAlertColumn, True)
            v1.Filters.RemoveColumnFilter(tbl.IsCompleteColumn)
        ElseIf optTODOOnly.Checked Then
            v1.Filters.RemoveColumnFilter(tbl.IsAlertColumn)
            v1.Filters.SetColumnFilter(tbl.IsCompleteColumn, False)
        Else
            v1.Filters.RemoveColumnFilter(tbl.IsAlertColumn)
            v1.Filters.RemoveColumnFilter(tbl.IsCompleteColumn)
        End If

        ' Narrows the notes to the data source chosen in the combo.
        v1.Filters.SetOrRemoveColumnFilter(tbl.DataSourceIDColumn, cboDataSource.SelectedValue)

    End Sub

    Private Sub optAll_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optAll.CheckedChanged
        Call CallUpdateGrid(sender)
    End Sub

    Private Sub optAlertsOnly_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optAlertsOnly.CheckedChanged
        Call CallUpdateGrid(sender)
    End Sub

    Private Sub optTODOOnly_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optTODOOnly.CheckedChanged
        Call CallUpdateGrid(sender)
    End Sub

    Protected Overridable Sub CallUpdateGrid(ByVal sender As Object)

        ' CheckedChanged fires on both the radio being cleared and the one being set, so testing
        ' the sender's Checked state gives one refresh per switch.
        If Me.Created AndAlso m_blnHasLoaded AndAlso DirectCast(sender, Janus.Windows.EditControls.UIRadioButton).Checked Then
            UpdateGrid(False)
        End If

    End Sub

    Private Sub chkMyNotesOnly_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkMyNotesOnly.CheckedChanged
        If Created AndAlso m_blnHasLoaded Then
            UpdateGrid(True)
        End If
    End Sub

    Private Sub cboDataSource_SelectedValueChanged(sender As Object, e As EventArgs) Handles cboDataSource.SelectedValueChanged
        If Created AndAlso m_blnHasLoaded Then
            UpdateGrid(True)
        End If
    End Sub

    ''' <summary>
    ''' Each details request gets a new note details form set to HasContext.
    ''' </summary>
    Private Sub Grid_CreateDetailsForm(ByVal sender As Object, ByVal e As BrivaBexDetailsFormEventArgs) Handles Grid.CreateDetailsForm
        Dim frm As New FENSALIXNoteDetails

        frm.ContextType = ContextType.HasContext

        e.DetailsForm = frm

    End Sub


End Class
