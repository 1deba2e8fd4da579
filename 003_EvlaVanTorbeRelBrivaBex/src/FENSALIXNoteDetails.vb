Imports EvlaVan.TorbeRel.VallaDor
Imports EvlaVan.TorbeRel.BrivaBex.BrivaBexDetailsFormEventArgs
Imports EvlaVan.TorbeRel.VallaDor.FENSALIXDataTypeConverter
Imports EvlaVan.TorbeRel.BrivaBex.FENSALIXCommandCancelEventArgs

''' <summary>
''' This form is used to create, view, edit and delete a note that is attached to any object that inerits from
''' the FENSALIXNoteInner class.
''' </summary>
Partial Public Class FENSALIXNoteDetails : Inherits FENSALIXNoteDetailsFormInner

    '''<summary>
    ''' Used when we are bulk adding notes and for that reason we want to add the same note to multiple objects.   
    ''' </summary>
    Public Property RowsForBulkAdd() As FENSALIXDataRow()

    ''' <summary>
    ''' This flag starts False and is reset on every row load. It only turns True once the form is
    ''' shown, so value changes raised by data binding do not stamp dates, mark the form edited or
    ''' toggle the tab.
    ''' </summary>
    Private m_blnAllowChangeEventsToFire As Boolean = False

    Public Sub New()
        InitializeComponent()
    End Sub

    Private Sub cfcIsCompleted_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) _
    Handles fldIsCompleted.ValueChanged
        If m_blnAllowChangeEventsToFire = False Then
            Exit Sub
        End If

        ' A null IsComplete leaves CompleteDate alone.
        If DataRow.IsComplete Is Nothing Then
            Exit Sub
        End If

        ' Only a change to True stamps the date. Unticking keeps the earlier CompleteDate.
        If DataRow.IsComplete.Value = True Then
            fldCompleteDate.Value = FENSALIXDateTimeLibrary.Now
        End If
    End Sub

    ''' <summary>
    ''' The flag is cleared before the base binds the row. The grid and the tab are set up
    ''' afterwards because both read DataRow.
    ''' </summary>
    Public Overrides Sub InitialiseFormForDataRowCore(ByVal Row As Object, ByVal MakeFieldsReadOnly As Boolean)
        m_blnAllowChangeEventsToFire = False
        MyBase.InitialiseFormForDataRowCore(Row, MakeFieldsReadOnly)

        LoadGridDataSource_PermissionGroup()
        SetupPermissionGroupsTab()
    End Sub

    Private Sub FENSALIXNoteDetails_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        ' Change handlers start acting only from this point.
        m_blnAllowChangeEventsToFire = True
    End Sub

    Private Sub FensalixColourPicker1_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        If m_blnAllowChangeEventsToFire = False Then
            Exit Sub
        End If
        Me.HasUserEditedData = True
    End Sub

    ''' <summary>
    ''' With RowsForBulkAdd set, the form's own row is never saved. Instead a fresh data set
    ''' receives one copy of the note for each target record, and that data set is saved in one go.
    ''' An empty array saves a data set with no rows.
    ''' </summary>
    Protected Overrides Sub SaveDataSetChanges(ByVal IgnoreDataConflicts As Boolean)
        If RowsForBulkAdd Is Nothing Then
            'This is a standard add, update or delete
            MyBase.SaveDataSetChanges(IgnoreDataConflicts)
        Else
            'This is a bulk add.

            Dim ds As FENSALIXNoteDataSet = FENSALIXObjectFactory.CreateObject(Of FENSALIXNoteDataSet)()

            Dim dtNote As FENSALIX_NoteDataTable = ds.Note
            Dim dtPermissionObjectAction As FENSALIX_Permission_ObjectActionDataTable = ds.PermissionObjectAction
            Dim dtPermissionGroupObjectAction As FENSALIX_Permission_GroupObjectActionDataTable = ds.PermissionGroupObjectAction

            For Each rowToAddTo As FENSALIXDataRow In RowsForBulkAdd

                Dim rowNote As FENSALIX_NoteRow = dtNote.newrow
                FENSALIXDataSetLibrary.CopyRowData(DataRow, rowNote)
                ' CopyRowData also copied the edited note's NoteID, so each copy needs its own key
                ' or the copies would collide.
                rowNote.NoteID = Guid.NewGuid
                ' Each copy points at its target record through the string form of that record's
                ' primary key.
                rowNote.RowPrimaryKeyValue = Convert(Of String)(rowToAddTo.RowPrimaryKey)
                rowNote.RowDescription = rowToAddTo.GetRowDescription
                dtNote.AddRow(rowNote)

                'At this point we need to see if we need to add a row to table
                'FENSALIX_Permision_ObjectAction to indicate this object has been made confidential.

                Dim guidPermissionObjectActionID As Nullable(Of Guid) = Nothing

                'User has indicated this row should be made secret.
                If DataSet.CountOfPermissionObjectActions > 0 Then
                    'If at this point there are no rows in this table then this note is not 
                    'marked as confidential and we should not add any rows to this table for 
                    'this note to table PermissionObjectAction.
                    guidPermissionObjectActionID = ds.AddPermissionObjectIfNecessary(rowNote.NoteID.Value, True)
                End If

                ' No group rows are copied unless a permission object action ID came back for this
                ' note.
                If guidPermissionObjectActionID.HasValue Then
                    ' The form's group rows are copied for each note and re-pointed at that note's
                    ' permission object action. For example, 3 target records and 2 groups give 3
                    ' notes and 6 group rows.
                    For Each rowPermissionGroupObjectAction As FENSALIX_Permission_GroupObjectActionRow In DataSet. _
                    PermissionGroupObjectAction

                        Dim rowPerm_GroupObjAct As FENSALIX_Permission_GroupObjectActionRow = dtPermissionGroupObjectAction.newrow
                        FENSALIXDataSetLibrary.CopyRowData(rowPermissionGroupObjectAction, rowPerm_GroupObjAct)
                        rowPerm_GroupObjAct.PermissionGroupObjectActionID = Guid.NewGuid
                        rowPerm_GroupObjAct.PermissionObjectActionID = guidPermissionObjectActionID.Value
                        dtPermissionGroupObjectAction.Rows.Add(rowPerm_GroupObjAct)
                    Next
                End If
            Next

            ' The flag is set on all three tables because they belong to the new data set, not to
            ' the form's data set.
            dtNote.IgnoreDataConflicts = IgnoreDataConflicts
            dtPermissionObjectAction.IgnoreDataConflicts = IgnoreDataConflicts
            dtPermissionGroupObjectAction.IgnoreDataConflicts = IgnoreDataConflicts
            ds.Save()
        End If
    End Sub

    Protected Overrides Sub OnShown(ByVal e As EventArgs)
        MyBase.OnShown(e)
        ' The base OnShown runs first, and then the caret lands in the note text.
        Me.fldNote.Focus()
    End Sub

    Private Sub fldIsConfidential_ValueChanged(sender As Object, _
                                           e As EventArgs) Handles fldIsConfidential.ValueChanged

        If m_blnAllowChangeEventsToFire = False Then
            Exit Sub
        End If

        SetupPermissionGroupsTab()

    End Sub

    ''' <summary>
    ''' A null IsConfidential counts as False and hides the tab.
    ''' </summary>
    Private Sub SetupPermissionGroupsTab()
        'Only allow the list of groups that will be classifiedif the ObjectIsConfidential
        'column is true.
        pgPermissionGroups.TabVisible = DataRow.IsConfidential.GetValueOrDefault
    End Sub

    Private Sub LoadGridDataSource_PermissionGroup()
        ' On first load, rows are fetched by a filter matching ObjectName to the NoteID. The
        ' filter is then cleared before binding. On later loads the table already holds data, so
        ' only the filter is set again and the grid is rebound.
        If grdObjectGroups.DataView Is Nothing Then

            'Grid has no data so we need to create a dataview and load the data...

            'Create the definition first...
            Dim viewOfData As FENSALIXDataViewDataSet = FENSALIXDataViewDataSet.CreateDataView(DataSet.PermissionGroupObjectAction)

            With viewOfData
                .Columns.AddPKColumns()
                .Columns.AddAllColumns(includeOrderingColumns:=False, includeLookupDescriptions:=False)
                .Columns.EnsureColumnIsSelected(True, False, DataSet.PermissionGroupObjectAction.GroupNameColumn)
                .Filters.SetColumnFilter(DataSet.PermissionGroupObjectAction.ObjectNameColumn, _
                DataRow.NoteID)
            End With

            'Load the data
            DataSet.PermissionGroupObjectAction.TableAdapter.Load(DataSet.PermissionGroupObjectAction, viewOfData)

            'So we now have data in table PermissionGroupObjectAction next line removes what the filters did to the data
            'as we only want the data in the grid not the data table...
            viewOfData.Filters.Clear()

            'Bind the newly loaded data
            grdObjectGroups.SetDataSource(DataSet.PermissionGroupObjectAction, _
                                         viewOfData)
        Else

            grdObjectGroups.DataView.Filters.SetColumnFilter( _
                DataSet.PermissionGroupObjectAction.ObjectNameColumn, DataRow.NoteID)

            'Data table already has data so we only need to rebind it to the grid
            grdObjectGroups.SetDataSource(DataSet.PermissionGroupObjectAction, _
                                         grdObjectGroups.DataView)

        End If
    End Sub

    Private Sub grdObjectGroups_DataChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles grdObjectGroups.DataChanged
        ' Any change in the groups grid marks the form as edited.
        HasUserEditedData = True
    End Sub

    Private Sub grdObjectGroups_NewRecordCommandExecuting(ByVal sender As Object, ByVal e As FENSALIXCommandCancelEventArgs) Handles grdObjectGroups.NewRecordCommandExecuting

        ' Before a group is assigned, the note must have a permission object action row for the
        ' group row to hang under.
        DataSet.AddPermissionObjectIfNecessary(DataRow.NoteID.Value)

    End Sub

    Private Sub grdViewPermissions_CreateDetailsForm(ByVal sender As Object, ByVal e As BrivaBexDetailsFormEventArgs) Handles grdObjectGroups.CreateDetailsForm
        ' New records open the form named in NewRecordCommand. Existing group rows open the group
        ' form read-only on its users page.
        If e.IsNewRecord = False Then
            Dim frmPerm As FENSALIXPermissionGroupDetails

            frmPerm = FENSALIXObjectFactory.CreateObject(Of FENSALIXPermissionGroupDetails)(Me)
            frmPerm.MakeReadOnly = True
            frmPerm.tabDetails.SelectedTab = frmPerm.pagUsers
            e.DetailsForm = frmPerm
        End If
    End Sub

    ''' <summary>
    ''' ValidateForm runs before the base validation. When there is exactly one permission object
    ''' action, it stamps that row's ObjectName with the NoteID so the later save stores the link.
    ''' With zero rows or more than one, nothing is changed.
    ''' </summary>
    Protected Friend Overrides Function ValidateForm() As FENSALIXBrokenRulesList
        'This code is required to solve VPD-3531 and should not be removed
        'without regression testing of VPD-3531.

        'Due to the way that bulk adding of notes to jobs is has been coded this is a bit strange.
        '
        'Some notes that are written on the note screen do not have a value in the ObjectName column in the 
        'FENSALIX_Permission_ObjectAction table. In this scenario the ObjectName value needs
        'to be set to the NoteID value on the screen so it is passed to the the DB (in 
        'method OnChangesStored) and correctly stored in FENSALIX_Permission_ObjectAction.ObjectName. 
        'In all of these cases the notes that need only one row added in 
        'this table have a value in the private member variables PermChangeBefore and PermChangeAfter.
        '
        'Note that currently on all pages note details pages either works or that these 
        'private members on these pages are blank. If this is not so then the refactor below
        'will need a way of detecting if one row or possible more rows are being added.

        If DataSet.CountOfPermissionObjectActions = 1 Then
            ' Ending the note's edit first commits the current NoteID before it is copied into the
            ' permission row.
            DataRow.EndEdit()
            DataSet.PermissionObjectAction.Rows(0).BeginEdit()
            'Set the ObjectName in this row...
            TryCast(DataSet.PermissionObjectAction.Rows(0), FENSALIX_Permission_ObjectActionRow).ObjectName = _
                DataRow.NoteID.Value.ToString
            'End the edit...
            DataSet.PermissionObjectAction.Rows(0).EndEdit()
        End If

        Return MyBase.ValidateForm()

    End Function

    ''' <summary>
    ''' This builds a comma list for an In filter, for example two rows give "id1,id2". It throws
    ''' when the table has no rows, so callers check the count first.
    ''' </summary>
    Private Function GetFilterValues_PermissionGroupObjectActionID() As String
        'For each row in FENSALIX_Permission_GroupObjectAction table we need to store  
        'its FK value for the table FENSALIX_Permission_ObjectAction so we can delete the rows
        'in the parent table later on. As this method is called in the event method
        'of the OK button then if we try and access the parent table data from this point
        'the parent data has usually been deleted.

        'Loop through the parent table rows
        'i.e. FENSALIX_Permission_GroupObjectAction
        'Store any parent PK values we will need later in our filter
        Dim gPermissionGroupObjectActionIDFilterValues As String = String.Empty
        For Each row As FENSALIX_Permission_GroupObjectActionRow _
            In DataSet.PermissionGroupObjectAction.Rows

            If String.IsNullOrEmpty(gPermissionGroupObjectActionIDFilterValues) Then
                gPermissionGroupObjectActionIDFilterValues = row.PermissionGroupObjectActionID.ToString
            Else
                gPermissionGroupObjectActionIDFilterValues &= _
                    "," & row.PermissionGroupObjectActionID.ToString
            End If
        Next

        If String.IsNullOrEmpty(gPermissionGroupObjectActionIDFilterValues) Then
            Throw New Exception("Cannot find PermissionGroupObjectActionID in the table FENSALIX_Permission_GroupObjectAction.")
        End If

        Return gPermissionGroupObjectActionIDFilterValues
    End Function

    ''' <summary>
    ''' This builds the same comma list for the PermissionObjectActionID values and also throws when
    ''' there are no rows.
    ''' </summary>
    Private Function GetFilterValues_PermissionObjectActionID() As String
        'For each row in FENSALIX_Permission_ObjectAction table we need to store  
        'its FK value for the table FENSALIX_Permission_ObjectAction so we can delete the rows
        'in the parent table later on. As this method is called in the event method
        'of the OK button then if we try and access the parent table data from this point
        'the parent data has usually been deleted.

        'Loop through the parent table rows
        'Store any parent PK values we will need later in our filter
        Dim gIDFilterValues As String = String.Empty
        For Each row As FENSALIX_Permission_ObjectActionRow _
            In DataSet.PermissionObjectAction.Rows

            If String.IsNullOrEmpty(gIDFilterValues) Then
                gIDFilterValues = row.PermissionObjectActionID.ToString
            Else
                gIDFilterValues &= _
                    "," & row.PermissionObjectActionID.ToString
            End If
        Next

        If String.IsNullOrEmpty(gIDFilterValues) Then
            Throw New Exception("Cannot find PermissionObjectActionID in the table FENSALIX_Permission_ObjectAction.")
        End If

        Return gIDFilterValues
    End Function

    ''' <summary>
    ''' The matching rows are loaded into a separate table. They are then deleted through the form's
    ''' adapter using the same filtered view.
    ''' </summary>
    Private Sub DeletePermissionGroupObjectActionRows()
        Dim dt As FENSALIX_Permission_GroupObjectActionDataTable = _
            FENSALIXObjectFactory.CreateObject(Of FENSALIX_Permission_GroupObjectActionDataTable)(Me)

        Dim viewOfData As FENSALIXDataViewDataSet = FENSALIXDataViewDataSet.CreateDataView(dt)

        With viewOfData
            .Columns.AddAllColumns(includeOrderingColumns:=False, includeLookupDescriptions:=False)
            .Filters.SetColumnFilter(dt.PermissionGroupObjectActionIDColumn, _
                                     GetFilterValues_PermissionGroupObjectActionID, FilterOperator.OperatorInList)
        End With

        dt.TableAdapter.Load(dt, viewOfData)

        DataSet.PermissionGroupObjectAction.TableAdapter.Delete(DataSet.PermissionGroupObjectAction, _
                                                                viewOfData)
    End Sub

    Private Sub DeletePermissionObjectActionRows()
        'NOTE We are only expecting one row to be deleted from the table FENSALIX_Permission_ObjectAction
        'in this table because only one row is ever added for all notes i.e. we always store the 
        'FK value for table FENSALIX_Object in the ObjectName column for 
        'each note we deal with in the notes screen. This is because the 
        'entity name for the scenario object can always be different
        'i.e. FENSALIX_Object.EntityForObjectName so this is the only way we can determine
        'the name of the table for the object column to which the note is attached.

        Dim dt As FENSALIX_Permission_ObjectActionDataTable = _
            FENSALIXObjectFactory.CreateObject(Of FENSALIX_Permission_ObjectActionDataTable)(Me)

        Dim viewOfData As FENSALIXDataViewDataSet = FENSALIXDataViewDataSet.CreateDataView(dt)

        With viewOfData
            .Columns.AddAllColumns(includeOrderingColumns:=False, includeLookupDescriptions:=False)
            .Filters.SetColumnFilter(dt.PermissionObjectActionIDColumn, _
                                     GetFilterValues_PermissionObjectActionID, FilterOperator.OperatorInList)
        End With

        dt.TableAdapter.Load(dt, viewOfData)

        DataSet.PermissionObjectAction.TableAdapter.Delete(DataSet.PermissionObjectAction, _
                                                           viewOfData)
    End Sub

    Private Sub DeletePermissionRows()
        ' Group rows are deleted before their parent object action rows, so no child is left
        ' pointing at a removed parent.
        If DataSet.PermissionGroupObjectAction IsNot Nothing Then
            If DataSet.CountOfPermissionGroupObjectActions > 0 Then
                DeletePermissionGroupObjectActionRows()
            End If
        End If

        If DataSet.PermissionObjectAction IsNot Nothing Then
            If DataSet.CountOfPermissionObjectActions > 0 Then
                DeletePermissionObjectActionRows()
            End If
        End If
    End Sub

    ''' <summary>
    ''' This runs after the base has stored the changes. When the note is not confidential or has no
    ''' groups, the permission rows are removed so they are not orphaned. The list is reloaded even
    ''' if the cleanup fails, and any exception from the cleanup is passed on to the caller.
    ''' </summary>
    Protected Overrides Sub OnChangesStored()
        MyBase.OnChangesStored()

        Try
            'NOTE as we can multiple permission groups to a note we do not need the focus 
            'to stay on the group of fields and can just store the data.

            If DataRow.IsConfidential.GetValueOrDefault = False OrElse _
               DataSet.CountOfPermissionGroupObjectActions = 0 Then
                'If neither of these tables have data remove any data from these
                'two tables. So this data will not be orphaned in these two tables.
                DeletePermissionRows()
            End If

        Finally
            ' The list that opened this form reloads so it shows the saved change.
            If OKCommand.DataEntryForm IsNot Nothing Then
                'Refresh all data in the dataset for the note list page
                If OKCommand.DataEntryForm.DataGridNavigator IsNot Nothing Then
                    OKCommand.DataEntryForm.DataGridNavigator.ReloadListToShowChangedData()
                End If
            End If
        End Try
    End Sub

End Class
