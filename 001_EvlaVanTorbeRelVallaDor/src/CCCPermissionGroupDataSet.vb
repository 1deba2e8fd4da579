''' <summary>
''' A dataset that holds permission group information and allows it to be loaded
''' </summary>
Public Class CCCPermissionGroupDataSet
  Inherits TorbeRel.VallaDor.FENSALIXDataSet

  ''' <summary>
  ''' Four tables are added, but only GroupObjectAction and GroupUser get a relation to Group.
  ''' GroupGroup rows point at groups through two columns and have no relation here, so Load fetches
  ''' them separately and Save fixes their group IDs by hand.
  ''' </summary>
  Protected Overrides Sub InitClass()
    EnsureTableIsAdded(CCCObjectFactory.CreateObject(Of CCC_Permission_GroupDataTable)(Me))
    EnsureTableIsAdded(CCCObjectFactory.CreateObject(Of CCC_Permission_GroupGroupDataTable)(Me))
    EnsureTableIsAdded(CCCObjectFactory.CreateObject(Of CCC_Permission_GroupObjectActionDataTable)(Me))
    EnsureTableIsAdded(CCCObjectFactory.CreateObject(Of CCC_Permission_GroupUserDataTable)(Me))

    EnsureRelationIsAdded(Group.PermissionGroupIDColumn, GroupObjectAction.PermissionGroupIDColumn, "")
    EnsureRelationIsAdded(Group.PermissionGroupIDColumn, GroupUser.PermissionGroupIDColumn, "")
  End Sub

  Public ReadOnly Property Group() As CCC_Permission_GroupDataTable
    Get
      ' Each getter looks up its table by name. DataTableCollection.Item returns Nothing when no
      ' table has that name, so the getter then returns Nothing rather than throwing.
      Return CType(Tables.Item("FENSALIX_Permission_Group"), CCC_Permission_GroupDataTable)
    End Get
  End Property

  Public ReadOnly Property GroupGroup() As CCC_Permission_GroupGroupDataTable
    Get
      Return CType(Tables.Item("CCC_Permission_GroupGroup"), CCC_Permission_GroupGroupDataTable)
    End Get
  End Property

  Public ReadOnly Property GroupObjectAction() As CCC_Permission_GroupObjectActionDataTable
    Get
      Return CType(Tables.Item("CCC_Permission_GroupObjectAction"), CCC_Permission_GroupObjectActionDataTable)
    End Get
  End Property

  Public ReadOnly Property GroupUser() As CCC_Permission_GroupUserDataTable
    Get
      Return CType(Tables.Item("FENSALIX_Permission_GroupUser"), CCC_Permission_GroupUserDataTable)
    End Get
  End Property

  ''' <summary>
  ''' Loads one group and the rows that hang off it. First the Group row is loaded by ID.
  ''' LoadRelatedChildData then follows the relations from Group to fill GroupObjectAction and
  ''' GroupUser. GroupGroup has no such relation, so it gets its own query.
  ''' </summary>
  Public Overloads Sub Load(ByVal PermissionGroupID As Guid)
    Dim dv As CCCDataViewDataSet = CCCDataViewDataSet.CreateDataView(Me.Group)
    dv.Columns.AddAllColumns(False, False)
    dv.Filters.SetColumnFilter(Me.Group.PermissionGroupIDColumn, PermissionGroupID)
    Me.Group.TableAdapter.Load(Me.Group, dv)
    LoadRelatedChildData(Me.Group)

    dv = CCCDataViewDataSet.CreateDataView(Me.GroupGroup)
    dv.Columns.AddAllColumns()
    ' With the Or on the next filter row, the query returns links where the group is on either
    ' side. For group G, both (parent G, child X) and (parent Y, child G) are loaded.
    dv.Filters.AddRow(LogicAndOr.[And], Me.GroupGroup.ParentPermissionGroupIDColumn, FilterOperator.OperatorEquals, PermissionGroupID, False)
    dv.Filters.AddRow(LogicAndOr.[Or], Me.GroupGroup.ChildPermissionGroupIDColumn, FilterOperator.OperatorEquals, PermissionGroupID, False)
    Me.GroupGroup.TableAdapter.Load(Me.GroupGroup, dv)
  End Sub

  ''' <summary>
  ''' Rows with IsFixed = True are dropped from GroupGroup and GroupUser, and GroupObjectAction is
  ''' left alone. Select() returns an array copy of the rows, so removing rows inside the loop does
  ''' not disturb the enumeration.
  ''' </summary>
  Public Sub RemoveFixedData()
    For Each gg As CCC_Permission_GroupGroupRow In Me.GroupGroup.Select
      If gg.IsFixed = True Then
        Me.GroupGroup.RemoveRow(gg)
      End If
    Next
    For Each gg As CCC_Permission_GroupUserRow In Me.GroupUser.Select
      If gg.IsFixed = True Then
        Me.GroupUser.RemoveRow(gg)
      End If
    Next
  End Sub

  Public Overrides Sub Save()
    'Fix select groups
    For Each grp As CCC_Permission_GroupRow In Group.Select
      Dim oldID As Guid? = Me.Group.TableAdapter.DLookup(Of Guid?)(Me.Group.PermissionGroupIDColumn, grp.PermissionGroupID)

      If oldID IsNot Nothing Then
        ' The old ID is captured before the row's key is overwritten, because the loop below
        ' matches on it.
        Dim toReplace As Guid? = grp.PermissionGroupID
        grp.PermissionGroupID = Guid.NewGuid()
        For Each row As CCC_Permission_GroupGroupRow In Me.GroupGroup.Select
          If row.ParentPermissionGroupID = toReplace Then
            row.ParentPermissionGroupID = grp.PermissionGroupID
          End If
          If row.ChildPermissionGroupID = toReplace Then
            row.ChildPermissionGroupID = grp.PermissionGroupID
          End If
        Next
      End If
    Next

    'Check referenced groups exist
    For Each gg As CCC_Permission_GroupGroupRow In Me.GroupGroup.Select
      ' GetValueOrDefault turns a missing ID into Guid.Empty for the local search. A link is
      ' removed only when the group is absent both from this dataset and from the database.
      If Me.Group.FindByPermissionGroupID(gg.ChildPermissionGroupID.GetValueOrDefault) Is Nothing Then
        Dim tmp As Guid? = Me.Group.TableAdapter.DLookup(Of Guid?)(Me.Group.PermissionGroupIDColumn, gg.ChildPermissionGroupID)
        If tmp Is Nothing Then
          Me.GroupGroup.RemoveRow(gg)
        End If
      ElseIf Me.Group.FindByPermissionGroupID(gg.ParentPermissionGroupID.GetValueOrDefault) Is Nothing Then
        Dim tmp As Guid? = Me.Group.TableAdapter.DLookup(Of Guid?)(Me.Group.PermissionGroupIDColumn, gg.ParentPermissionGroupID)
        If tmp Is Nothing Then
          Me.GroupGroup.RemoveRow(gg)
        End If
      End If
    Next

    'Check referenced object actions exist
    Dim objActTable As CCC_Permission_ObjectActionDataTable = CCCObjectFactory.CreateObject(Of CCC_Permission_ObjectActionDataTable)()
    For Each goa As CCC_Permission_GroupObjectActionRow In GroupObjectAction.Select
      ' An object action that no longer exists by ID is handled by its ObjectType. For "Report"
      ' and "Message" rows, the code looks for a stored action with the same object name, type and
      ' action name, and repoints the row to that action's ID if one is found. Every other case
      ' removes the row.
      If objActTable.TableAdapter.DLookup(Of Guid?)(objActTable.PermissionObjectActionIDColumn, goa.PermissionObjectActionID) Is Nothing Then
        Select Case goa.ObjectType
          Case "Report", "Message"
            'The object has probably been renamed. Try to match on the name, type and action
            Dim dv As CCCDataViewDataSet = CCCDataViewDataSet.CreateDataView(objActTable)
            dv.Filters.SetColumnFilter(objActTable.ObjectNameColumn, goa.ObjectName)
            dv.Filters.SetColumnFilter(objActTable.ObjectTypeColumn, goa.ObjectType)
            dv.Filters.SetColumnFilter(objActTable.ActionNameColumn, goa.ActionName)
            Dim newObjActID As Guid? = objActTable.TableAdapter.DLookup(Of Guid?)(objActTable.PermissionObjectActionIDColumn, dv)
            If newObjActID IsNot Nothing Then
              goa.PermissionObjectActionID = newObjActID
            Else
              Me.GroupObjectAction.RemoveRow(goa)
            End If
          Case Else
            Me.GroupObjectAction.RemoveRow(goa)
        End Select
      End If
    Next

    'Check referenced users exist
    Dim userTable As CCC_SystemUserDataTable = CCCObjectFactory.CreateObject(Of CCC_SystemUserDataTable)()
    ' Group-user links whose SystemUserID is not found in the user table are dropped before
    ' saving.
    For Each row As CCC_Permission_GroupUserRow In Me.GroupUser.Select
      If userTable.TableAdapter.DLookup(Of Guid?)(userTable.SystemUserIDColumn, row.SystemUserID) Is Nothing Then
        Me.GroupUser.RemoveRow(row)
      End If
    Next

    ' Set local IDs
    CCCDataSetLibrary.ChangeRowsGUIDPrimaryKey(Me.GroupGroup)
    CCCDataSetLibrary.ChangeRowsGUIDPrimaryKey(Me.GroupObjectAction)
    CCCDataSetLibrary.ChangeRowsGUIDPrimaryKey(Me.GroupUser)

    'Save
    MyBase.Save()
  End Sub

End Class
