''' <summary>
''' Holds notes together with their permission object-action and group-permission tables, adding the
''' note table after the base tables. Loading child data for a note row brings in the permission
''' object actions whose ObjectName is the note's ID string. AddPermissionObjectIfNecessary writes
''' that same string when it adds a ConfidentialNote "Open" object. The count properties skip rows
''' marked as deleted, so removals that are still pending do not count.
''' </summary>
Public Class CCCNoteDataSet
    Inherits CCCPermissionObjectDataSet

    Protected Overrides Sub InitClass()
        MyBase.InitClass()
        EnsureTableIsAdded(CCCObjectFactory.CreateObject(Of CCC_NoteDataTable)(Me))
    End Sub

    Public ReadOnly Property Note As CCC_NoteDataTable
        Get
            Return Me.Tables("FENSALIX_Note")
        End Get
    End Property

    Public ReadOnly Property PermissionObjectAction As CCC_Permission_ObjectActionDataTable
        Get
            Return Me.Tables("FENSALIX_Permission_ObjectAction")
        End Get
    End Property

    Public ReadOnly Property PermissionGroupObjectAction As CCC_Permission_GroupObjectActionDataTable
        Get
            Return Me.Tables("CCC_Permission_GroupObjectAction")
        End Get
    End Property

    ''' <summary>
    ''' A deleted row stays in the table until its changes are accepted, so it is skipped here. For
    ''' example, two rows with one of them deleted give a count of 1.
    ''' </summary>
    Public ReadOnly Property CountOfPermissionObjectActions() As Integer
        Get
            Dim ret As Integer = 0
            If Me.PermissionObjectAction IsNot Nothing Then
                For Each r As CCC_Permission_ObjectActionRow In Me.PermissionObjectAction
                    If r.RowState <> DataRowState.Deleted Then ret += 1
                Next
            End If
            Return ret
        End Get
    End Property

    Public ReadOnly Property CountOfPermissionGroupObjectActions() As Integer
        Get
            Dim ret As Integer = 0
            If Me.PermissionGroupObjectAction IsNot Nothing Then
                For Each r As CCC_Permission_GroupObjectActionRow In Me.PermissionGroupObjectAction
                    If r.RowState <> DataRowState.Deleted Then ret += 1
                Next
            End If
            Return ret
        End Get
    End Property

    Public Function AddPermissionObjectIfNecessary(NoteID As Guid) As Guid
        Return AddPermissionObjectIfNecessary(NoteID, False)
    End Function

    ''' <summary>
    ''' A row is added when ForceAdd is true or when no undeleted permission object action remains.
    ''' The returned ID is the one that NewRowWithDefaults gave the new row.
    ''' </summary>
    Public Function AddPermissionObjectIfNecessary(NoteID As Guid, ForceAdd As Boolean) As Guid
        If ForceAdd OrElse Me.CountOfPermissionObjectActions = 0 Then
            Dim permrow As CCC_Permission_ObjectActionRow = Me.PermissionObjectAction.NewRowWithDefaults()
            permrow.ObjectType = PermissionObjectType.ConfidentialNote.ToString()
            permrow.ActionName = "Open"
            permrow.ObjectName = NoteID.ToString()
            Me.PermissionObjectAction.AddRow(permrow)

            Return permrow.PermissionObjectActionID.Value
        End If
    End Function
    ''' <summary>
    ''' For a note row with an ID, every column of the permission object actions is loaded, filtered
    ''' by ObjectName equal to the ID string. A note row without an ID loads nothing, and any other
    ''' row type is passed to the base class.
    ''' </summary>
    Public Overrides Sub LoadChildDataForRow(ParentRow As CCCDataRow)
        Dim r As CCC_NoteRow = TryCast(ParentRow, CCC_NoteRow)
        If r IsNot Nothing Then
            If r.NoteID IsNot Nothing Then
                Dim pot As CCC_Permission_ObjectActionDataTable = Me.PermissionObjectAction
                Dim pot_dvs As CCCDataViewDataSet = CCCDataViewDataSet.CreateDataView(pot)
                pot_dvs.Columns.AddAllColumns()
                pot_dvs.Filters.SetColumnFilter(pot.ObjectNameColumn, r.NoteID.Value.ToString())
                pot.TableAdapter.Load(pot, pot_dvs)
            End If
        Else
            MyBase.LoadChildDataForRow(ParentRow)
        End If
    End Sub
End Class
