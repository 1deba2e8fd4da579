Imports EvlaVan.TorbeRel.VallaDor.CCCPermissionsLibrary

Public Class CCC_ListDataTable
  Inherits baseCCC_ListDataTable

  Dim m_OnlyLoadRowsUserHasPermissionsFor As Boolean

  Protected m_blnSharedListPermissionsSet As Boolean

  <Obsolete("Use CCCObjectFactory to create this DataTable")>
  Sub New()
    MyBase.New
  End Sub

  Protected Sub New(ByVal ThisOverloadIgnoresObsoleteWarning As Boolean)
    MyBase.New()
  End Sub

  Public Overrides Sub JustBuiltSelectCommandText(ByVal CommandText As String)
    MyBase.JustBuiltSelectCommandText(CommandText)
  End Sub

  Public Property OnlyLoadRowsUserHasPermissionsFor() As Boolean
    Get
      Return m_OnlyLoadRowsUserHasPermissionsFor
    End Get
    Set(value As Boolean)
      m_OnlyLoadRowsUserHasPermissionsFor = value
    End Set
  End Property

  Public Overrides Function Clone() As Data.DataTable
    Dim copy As CCC_ListDataTable = MyBase.Clone
    copy.OnlyLoadRowsUserHasPermissionsFor = Me.OnlyLoadRowsUserHasPermissionsFor
    Return copy
  End Function

  Public Overloads Sub RemoveCCC_ListRow(ByVal ListID As Guid)
    Dim r = FindByListID(ListID)
    If r IsNot Nothing Then RemoveRow(r)
  End Sub

  Public Overloads Sub RemoveCCC_ListRow(ByVal ListName As String, ByVal OwnerUserName As String)
    Dim r = FindByListName(ListName, OwnerUserName)
    If r IsNot Nothing Then RemoveRow(r)
  End Sub

  Public Overloads Function FindByListName(ByVal ListName As String, ByVal OwnerUserName As String) As CCC_ListRow
    Return (From r As CCC_ListRow In Me Where String.Equals(r.ListName, ListName, StringComparison.OrdinalIgnoreCase) AndAlso String.Equals(r.OwnerUserName, OwnerUserName, StringComparison.OrdinalIgnoreCase)).SingleOrDefault
  End Function

  Public Overloads Function NewCCC_ListRow(ByVal ListName As String, ByVal DataSourceID As Guid, ByVal IsSharedList As Boolean) As CCC_ListRow
    Dim r = NewRow()
    r.ListName = ListName
    r.DataSourceID = DataSourceID
    r.IsShared = IsSharedList
    r.CreatedBy = GetCurrentUserName
    r.OwnerSystemUserID = GetCurrentSystemUserID
    r.OwnerUserName = CCC_SystemUserDataTable.GetCurrentUserRecord.UserName
    Return r
  End Function

  Public Overloads Function NewCCC_ListRow(ByVal rowToCopyFrom As CCC_ListRow) As CCC_ListRow
    Dim r As CCC_ListRow = NewRow()
    With r
    For Each valueColumn As CCCDataColumn In rowToCopyFrom.Table.GetCCCColumns(False)
      Dim col As CCCDataColumn = FindColumn(valueColumn.ColumnName, True)
      If col IsNot Nothing Then r(col) = rowToCopyFrom(valueColumn)
    Next
    .ListID = Guid.NewGuid
    .ListName = "Copy of " & .ListName
    End With
    Return r
  End Function

  Public Overloads Function FindByDataSourceID(ByVal DataSourceID As Guid, ByVal IsShared As Boolean) As CCC_ListRow()
    Return (From r As CCC_ListRow In Me Where r.DataSourceID.GetValueOrDefault = DataSourceID AndAlso r.IsShared.GetValueOrDefault = IsShared).ToArray
  End Function

  Public Overrides Sub CustomDefaultValues(ByVal Row As CCC_ListRow)
    Row.IsShared = False
    Row.ListName = "[Enter List Name]"
    Row.CreatedBy = GetCurrentUserName
    Row.OwnerSystemUserID = GetCurrentSystemUserID
    Row.OwnerUserName = GetCurrentUserName
  End Sub


  Public Function CreateDataViewForContextPanel(ByVal ContextDataSourceID As Guid) As CCCDataViewDataSet
    Dim dstView As CCCDataViewDataSet = CCCDataViewDataSet.CreateDataView(Me)
    dstView.Columns.AddPKColumns()
    dstView.Columns.EnsureColumnsAreSelected(False, False, Me.ListIDColumn, Me.CreatedByColumn, Me.OwnerSystemUserIDColumn, Me.OwnerUserNameColumn, Me.ListTypeColumn)
    dstView.Columns.EnsureColumnsAreSelected(True, False, Me.ListNameColumn)
    dstView.Columns.EnsureColumnIsSelected(True, False, Me.NumberColumn).Caption = "No."
    With dstView.Columns.EnsureColumnIsSelected(True, False, Me.DescriptionColumn)
      .Caption = "Info"
      .UseIndicatorIcon = True
      .ColumnWidth = 30
    End With
    dstView.SortOrders.SetColumnSortOrder(SortDirection.Ascending, Me.ListNameColumn)
    UpdateDataViewForContextPanel(dstView, ContextDataSourceID)
    Return dstView
  End Function

  Public Sub UpdateDataViewForContextPanel(ByVal dstView As CCCDataViewDataSet, ByVal ContextDataSourceID As Guid)
    With dstView
      .Filters.RemoveAllNonUserExpressions()
      .Filters.SetColumnFilter(Me.DataSourceIDColumn, ContextDataSourceID)
      .Filters.StartBracketBlock()
      .Filters.AddRow(LogicAndOr.And, Me.IsSharedColumn, FilterOperator.OperatorEquals, True, False)
      .Filters.AddRow(LogicAndOr.Or, Me.OwnerSystemUserIDColumn, FilterOperator.OperatorEquals, CCC_SystemUserDataTable.CurrentSystemUserID, False)
      .Filters.EndBracketBlock()
    End With
  End Sub

  Protected Overridable Sub EnsureSharedListPermissionsLoadedForTable()
    If Not m_blnSharedListPermissionsSet Then
      m_blnDoesUserHaveEditPermissionForSharedLists = CCCPermissionsLibrary.DoesUserHavePermission(Me.GetCurrentUserName, _
        "SharedLists", "Edit", PermissionObjectType.DataSource, True, Me.UserProps)
      m_blnDoesUserHaveDeletePermissionForSharedLists = CCCPermissionsLibrary.DoesUserHavePermission(Me.GetCurrentUserName, _
       "SharedLists", "Delete", PermissionObjectType.DataSource, True, Me.UserProps)
      m_blnDoesUserHaveAddPermissionForSharedLists = CCCPermissionsLibrary.DoesUserHavePermission(Me.GetCurrentUserName, _
       "SharedLists", "Add", PermissionObjectType.DataSource, True, Me.UserProps)
      m_blnSharedListPermissionsSet = True
    End If
  End Sub


  Protected Property m_blnDoesUserHaveAddPermissionForSharedLists As Boolean
  Public Overridable ReadOnly Property DoesUserHaveAddPermissionForSharedLists As Boolean
    Get
      EnsureSharedListPermissionsLoadedForTable()
      Return m_blnDoesUserHaveAddPermissionForSharedLists
    End Get
  End Property

  Protected Property m_blnDoesUserHaveDeletePermissionForSharedLists As Boolean
  Public Overridable ReadOnly Property DoesUserHaveDeletePermissionForSharedLists As Boolean
    Get
      EnsureSharedListPermissionsLoadedForTable()
      Return m_blnDoesUserHaveDeletePermissionForSharedLists
    End Get
  End Property


  Protected Property m_blnDoesUserHaveEditPermissionForSharedLists As Boolean
  Public Overridable ReadOnly Property DoesUserHaveEditPermissionForSharedLists As Boolean
    Get
      EnsureSharedListPermissionsLoadedForTable()
      Return m_blnDoesUserHaveEditPermissionForSharedLists
    End Get
  End Property

  Public Overrides ReadOnly Property DoesUserHaveDeletePermission As Boolean
    Get
      Return MyBase.DoesUserHaveDeletePermission
    End Get
  End Property

  Public Overrides Sub SetLinkedColumns(ByVal Row As CCCDataRow, ByVal ColumnsAlreadyLoaded() As CCCDataColumn, ByVal LinkedColumnsNeeded() As CCCDataColumn)
    'Do nothing
  End Sub
End Class
