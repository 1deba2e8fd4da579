''' <summary>
''' Keeps a data view together with its permission object-action rows and group-permission rows.
''' Loading runs the base view load and then the permission load inside one transaction. Saving
''' marks every row of every table as added, drops group-permission rows whose group ID and name are
''' not both found in the database, gives the rows of the listed tables new GUID keys, and then
''' calls the base save, so the view and its permissions are written as new records.
''' IgnoreValidation decides whether each table is marked as validated or has its validation errors
''' cleared.
''' </summary>
Public Class CCCDataViewImportExportDataSet
    Inherits CCCDataViewDataSet
    ''' <summary>
    ''' The base tables are created first. The two permission tables are then added, and only after
    ''' that are relations built from the object-action table to its parent.
    ''' </summary>
    Protected Overrides Sub InitClass()
        MyBase.InitClass()

        EnsureTableIsAdded(CCCObjectFactory.CreateObject(Of CCC_Permission_GroupObjectActionDataTable)(Me))
        EnsureTableIsAdded(CCCObjectFactory.CreateObject(Of CCC_Permission_ObjectActionDataTable)(Me))

        ' PermissionObjectAction finds its table by name, so this call has to come after the
        ' EnsureTableIsAdded calls above.
        AutoAddRelationsToParentTable(PermissionObjectAction)
    End Sub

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
    ''' Any failure while creating or loading is passed on to the caller with its cause.
    ''' </summary>
    Public Shared Function FindDataView(DataViewID As Guid) As CCCDataViewImportExportDataSet
        Try
            ' The instance comes from the object factory, so a registered subclass can take its
            ' place. Load then runs the view and permission loads together in one transaction.
            Dim ds As CCCDataViewImportExportDataSet = CCCObjectFactory.CreateObject(Of CCCDataViewImportExportDataSet)()

            ds.Load(DataViewID)

            Return ds
        Catch ex As Exception
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Reads the key and name of every group into a local table. Each group-permission row is
    ''' deleted unless a loaded group has the same ID and, ignoring case, the same name. A row with
    ''' no group ID is always deleted. For example, a row for group X named "Sales" is dropped when
    ''' the database holds X as "Sales Team".
    ''' </summary>
    Private Sub RemoveAnyNonPermissionsReferencedByUnknownGroups()
        Dim groups As CCC_Permission_GroupDataTable = CCCObjectFactory.CreateObject(Of CCC_Permission_GroupDataTable)(Me)
        Dim dv As CCCDataViewDataSet = CCCDataViewDataSet.CreateDataView(groups)

        dv.Columns.AddPKColumns()
        dv.Columns.EnsureColumnIsSelected(False, False, groups.GroupNameColumn)

        groups.TableAdapter.Load(groups, dv)

        ' This sets all rows to Unchanged first. A Delete inside the loop then only marks a row as
        ' deleted, instead of removing an added row from the collection being enumerated.
        Me.PermissionGroupObjectAction.AcceptChanges()

        For Each r As CCC_Permission_GroupObjectActionRow In Me.PermissionGroupObjectAction
            ' A row without a name gets its linked columns filled from the database, so the name
            ' comparison below has a value.
            If Len(r.GroupName) = 0 Then
                r.Table.SetLinkedColumnValuesFromDatabase(r)
            End If

            If groups.Where(Function(r1 As CCC_Permission_GroupRow) (r.PermissionGroupID.HasValue AndAlso
                                                                    r1.PermissionGroupID.Value = r.PermissionGroupID.Value AndAlso
                                                                    String.Equals(r1.GroupName, r.GroupName, StringComparison.OrdinalIgnoreCase))).FirstOrDefault() Is Nothing Then
                ' The group isn't in the database: remove the row
                r.Delete()
            End If
        Next

        ' This drops the deleted rows from the table for good. The rows that remain are then
        ' marked as added again, matching the rest of the data set before the save.
        Me.PermissionGroupObjectAction.AcceptChanges()

        CCCDataSetLibrary.MarkRowsAsAdded(Me.PermissionGroupObjectAction)
    End Sub

    Private Sub LoadRelatedPermissions()
        CCCPermissionObjectDataSet.LoadForView(Me, Me.PermissionObjectAction, Me.PermissionGroupObjectAction)
    End Sub

    ''' <summary>
    ''' Complete is reached only when both the view load and the permission load succeed. If either
    ''' one throws, the scope is disposed without committing.
    ''' </summary>
    Public Overrides Sub Load(DataViewID As Guid)
        Using t As New CCCTransactionScope
            MyBase.Load(DataViewID)

            LoadRelatedPermissions()

            t.Complete()
        End Using
    End Sub

    Public Property IgnoreValidation As Boolean = False
    ''' <summary>
    ''' When IgnoreValidation is true, every table is marked as already validated. Otherwise, every
    ''' table has its validation errors cleared, with True passed to ClearValidationErrors.
    ''' </summary>
    Protected Overrides Sub SetIgnoreValidationIfNecessary()
        If Me.IgnoreValidation Then
            For Each dt As CCCDataTable In Me.Tables
                dt.SetValidationAsDone()
            Next
        Else
            For Each dt As CCCDataTable In Me.Tables
                dt.ClearValidationErrors(True)
            Next
        End If
    End Sub

    Public Overrides Sub Save()
        ' Each table has all of its columns marked as loaded and its rows marked as added. This
        ' happens before the group cleanup, which resets and re-marks the group-permission rows
        ' itself.
        For Each dt As DataTable In Me.Tables
            Dim cccdt As CCCDataTable = DirectCast(dt, CCCDataTable)
            If cccdt IsNot Nothing Then cccdt.MarkAllColumnsAsLoaded()
            CCCDataSetLibrary.MarkRowsAsAdded(dt)
        Next

        RemoveAnyNonPermissionsReferencedByUnknownGroups()

        ' New primary keys are given only after the unknown-group rows are gone, and before the
        ' base save writes the rows.
        CCCDataSetLibrary.ChangeRowsGUIDPrimaryKey(Me.PermissionObjectAction)
        CCCDataSetLibrary.ChangeRowsGUIDPrimaryKey(Me.PermissionGroupObjectAction)
        CCCDataSetLibrary.ChangeRowsGUIDPrimaryKey(Me.Columns)
        CCCDataSetLibrary.ChangeRowsGUIDPrimaryKey(Me.Criteria)
        CCCDataSetLibrary.ChangeRowsGUIDPrimaryKey(Me.Filters)
        CCCDataSetLibrary.ChangeRowsGUIDPrimaryKey(Me.SortOrders)
        CCCDataSetLibrary.ChangeRowsGUIDPrimaryKey(Me.Formats)
        CCCDataSetLibrary.ChangeRowsGUIDPrimaryKey(Me.CriteriaLinks)

        MyBase.Save()
    End Sub
End Class
