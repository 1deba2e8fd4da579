' A form for browsing Active Directory groups or users in a grid, restoring a saved filter and
' sort, and handing the edited view back to its caller. Initialise must run first: it stores the
' settings, shows one tab and loads that tab's grid. OK raises OnSavingChanges with the view from
' the active grid, then closes. Cancel closes without raising it.
Imports EvlaVan.TorbeRel.VallaDor

Public Class CCCActiveDirectoryImportConfigurationPanel_FilterForm
    Private m_GroupsFilter As CCCDataViewDataSet
    Private m_UsersFilter As CCCDataViewDataSet
    Private m_DomainName As String
    Private m_IncludeGroup As Boolean
    Private m_IncludeUser As Boolean
    Private m_IncludeDisabledUser As Boolean
    ''' <summary>
    ''' Set by Initialise and read again on OK to choose which grid's view is returned. Changing it
    ''' later does not reload or switch the grids.
    ''' </summary>
    Public Property IsGroup As Boolean
    Private ReadOnly Property DomainName As String
        Get
            Return m_DomainName
        End Get
    End Property
    Public Event OnSavingChanges(ByVal e As CCCActiveDirectoryImportEventArgs)
    ''' <summary>
    ''' If the include flag for the chosen mode is False, no tab is shown, no grid is loaded and the
    ''' title is left unchanged.
    ''' </summary>
    Public Sub Initialise(DomainName As String, IncludeGroup As Boolean, IncludeUser As Boolean, GroupsFilter As CCCDataViewDataSet, UsersFilter As CCCDataViewDataSet, IsGroupSelected As Boolean, IncludeDisabledUser As Boolean)
        m_DomainName = DomainName
        m_IncludeGroup = IncludeGroup
        m_IncludeUser = IncludeUser
        m_GroupsFilter = GroupsFilter
        m_UsersFilter = UsersFilter
        Me.IsGroup = IsGroupSelected
        m_IncludeDisabledUser = IncludeDisabledUser

        ' For example, IncludeGroup True, IncludeUser True and IsGroupSelected False give a hidden
        ' groups tab and a visible users tab.
        pgGroups.TabVisible = m_IncludeGroup AndAlso Me.IsGroup
        pgUsers.TabVisible = m_IncludeUser AndAlso Not Me.IsGroup

        If m_IncludeGroup AndAlso Me.IsGroup Then
            LoadGroupGrid()
            Me.Text = "Browse Data (Data Source: Active Directory Group)"
        End If
        If m_IncludeUser AndAlso Not Me.IsGroup Then
            LoadUserGrid()
            Me.Text = "Browse Data (Data Source: Active Directory User)"
        End If
    End Sub

    Private Sub LoadGroupGrid()
        Dim DataTable As CCCDataTable = CCCActiveDirectoryLibrary.GetGroupDatatable(Me.DomainName)
        Dim DataView As CCCDataViewDataSet = CCCDataViewDataSet.CreateDataView(DataTable)

        DataView.Columns.AddAllColumns(True, False)

        ' A blank saved filter gives a fresh view whose only sort is the primary key sort below.
        ' Otherwise the saved filter rows and sort orders are copied into the new view.
        If Not CCCBlankLibrary.IsBlank(m_GroupsFilter) Then
            DataView.Filters.ImportFilterRows(m_GroupsFilter.Filters.Select, False)
            DataView.SortOrders.ImportSortOrderRows(m_GroupsFilter.SortOrders.Select)
        End If

        ' This is applied after any import, so the key sort is set whether or not a saved sort
        ' order was present.
        DataView.SortOrders.SetColumnSortOrder(SortDirection.Ascending, DataTable.Columns(CCCActiveDirectoryLibrary.GroupPKColumnName))

        grdGroups.SetDataSource(DataTable, DataView)
    End Sub

    Private Sub LoadUserGrid()
        ' The disabled-user flag from Initialise is passed to the library when the user table is
        ' built.
        Dim DataTable As CCCDataTable = CCCActiveDirectoryLibrary.GetUserDatatable(Me.DomainName, m_IncludeDisabledUser)
        Dim DataView As CCCDataViewDataSet = CCCDataViewDataSet.CreateDataView(DataTable)

        DataView.Columns.AddAllColumns(True, False)

        If Not CCCBlankLibrary.IsBlank(m_UsersFilter) Then
            DataView.Filters.ImportFilterRows(m_UsersFilter.Filters.Select, False)
            DataView.SortOrders.ImportSortOrderRows(m_UsersFilter.SortOrders.Select)
        End If

        DataView.SortOrders.SetColumnSortOrder(SortDirection.Ascending, DataTable.Columns(CCCActiveDirectoryLibrary.UserPKColumnName))

        grdUsers.SetDataSource(DataTable, DataView)
    End Sub

    Private Sub btnOK_Click(sender As Object, e As EventArgs) Handles btnOK.Click
        ' The event is raised and the form closed only when the rule check passes. Otherwise the
        ' form stays open.
        If StoreChangesIfValid.IsAllValid Then
            If Me.IsGroup Then
                ' The listener gets the grid's current view, carrying any filters the user edited.
                ' The view for the other mode is Nothing.
                RaiseEvent OnSavingChanges(New CCCActiveDirectoryImportEventArgs With {
                                      .IsGroupSelected = True,
                                      .GroupsFilterDataViewDataSet = grdGroups.DataView,
                                      .UsersFilterDataViewDataSet = Nothing
                                           })
            Else
                RaiseEvent OnSavingChanges(New CCCActiveDirectoryImportEventArgs With {
                                      .IsGroupSelected = False,
                                      .GroupsFilterDataViewDataSet = Nothing,
                                      .UsersFilterDataViewDataSet = grdUsers.DataView
                                           })
            End If
            Me.Close()
        End If
    End Sub
    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub

    Private Function StoreChangesIfValid() As CCCBrokenRulesList
        Return New CCCBrokenRulesList
    End Function
End Class

''' <summary>
''' Carries the result of the filter form. Only the view matching IsGroupSelected is set.
''' </summary>
Public Class CCCActiveDirectoryImportEventArgs
    Inherits EventArgs
    Public Property GroupsFilterDataViewDataSet As CCCDataViewDataSet
    Public Property UsersFilterDataViewDataSet As CCCDataViewDataSet
    Public Property IsGroupSelected As Boolean
End Class
