' Copies dashboard tab templates onto users and removes users' existing tabs and widgets.
' CopyDashboardTemplateTo first clears each listed user's dashboard with DeleteExistingDashboard,
' then gives every user a tab cloned from the template by AddTabTemplateToUser. Both delete paths
' load the matching tab rows, collect their tab IDs into a list, and delete the widgets before the
' tabs themselves. Filters are built as comma lists of GUIDs and applied with the in-list
' operator.
Imports EvlaVan.TorbeRel.VallaDor.FENSALIXDataViewDataSet

Public Class FENSALIXDashboardLibrary

#Region " Event called by framework (only) when user authentications needs values set "
    ''' <summary>
    ''' Overridable instance hook; a derived dashboard class supplies whatever per-user values it
    ''' needs for the given user.
    ''' </summary>
    Public Overridable Sub SetSessionUserSystemValues(SystemUserID As Guid)
        'Nothing to do for non-user/system based Dashboard
    End Sub
#End Region

#Region " Methods supporting design of the MultipleUserDashboard "
    ''' <summary>
    ''' Order matters here. All existing tabs for the listed users are removed before any copy is
    ''' added, so each user ends up with the template copy at tab order 1 under a fresh tab ID. A
    ''' user listed twice gets two copies, because deletion runs once but the add loop runs per
    ''' entry. An empty list does nothing.
    ''' </summary>
    Public Shared Sub CopyDashboardTemplateTo(TabTemplateID As Guid, LstSystemUserID As List(Of Guid), IsTabLocked As Boolean)
        DeleteExistingDashboard(LstSystemUserID)
        For Each gdUserID In LstSystemUserID
            AddTabTemplateToUser(gdUserID, TabTemplateID, 1, IsTabLocked)
        Next
    End Sub

    Public Shared Sub DeleteExistingDashboard(LstSystemUserID As List(Of Guid))
        Dim strUserFilter As String = ""
        For Each gSystemUserID In LstSystemUserID
            ' Builds a quoted comma list for the in-list filter; for example, two users give
            ' 'id1','id2'. IIf returns Object, hence the ToString.
            strUserFilter &= IIf(strUserFilter.Length > 0, ",", "").ToString & "'" & gSystemUserID.ToString() & "'"
        Next
        ' An empty user list leaves the filter blank, and nothing is loaded or deleted.
        If Not FENSALIXBlankLibrary.IsBlank(strUserFilter) Then
            Dim objDashboardTabDataTable As FENSALIX_Dashboard_TabDataTable = FENSALIXObjectFactory.CreateObject(Of FENSALIX_Dashboard_TabDataTable)()
            Dim objDashboardTabDataView = FENSALIXDataViewDataSet.CreateDataView(objDashboardTabDataTable)
            objDashboardTabDataView.Columns.EnsureColumnsAreSelected(False, False, objDashboardTabDataTable.SystemUserIDColumn, objDashboardTabDataTable.TabIDColumn)
            objDashboardTabDataView.Filters.SetColumnFilter(objDashboardTabDataTable.SystemUserIDColumn, strUserFilter, FilterOperator.OperatorInList)
            objDashboardTabDataTable.TableAdapter.Load(objDashboardTabDataTable, objDashboardTabDataView)
            ' Only tabs actually found are deleted. Their TabID values become the in-list filter
            ' for both deletes that follow.
            If objDashboardTabDataTable.Rows.Count <> 0 Then
                Dim strDisplayCriteriaID As String = FENSALIXDataSetLibrary.GetListFromColumn(objDashboardTabDataTable.TabIDColumn, False, False)

                ' Widgets are deleted before their tabs, so no widget is left referring to a
                ' removed tab.
                Dim objDashboardTabWidgetDataTable As FENSALIX_Dashboard_WidgetDataTable = FENSALIXObjectFactory.CreateObject(Of FENSALIX_Dashboard_WidgetDataTable)()
                Dim objDashboardTabWidgetDataView = FENSALIXDataViewDataSet.CreateDataView(objDashboardTabWidgetDataTable)
                objDashboardTabWidgetDataView.Columns.EnsureColumnsAreSelected(False, False, objDashboardTabWidgetDataTable.TabIDColumn)
                objDashboardTabWidgetDataView.Filters.SetColumnFilter(objDashboardTabWidgetDataTable.TabIDColumn, strDisplayCriteriaID, FilterOperator.OperatorInList)
                objDashboardTabWidgetDataTable.TableAdapter.Delete(objDashboardTabWidgetDataTable, objDashboardTabWidgetDataView)

                ' A separate table instance drives the tab delete, filtered on the same TabID
                ' list.
                Dim objDashboardTabDataTable2 As FENSALIX_Dashboard_TabDataTable = FENSALIXObjectFactory.CreateObject(Of FENSALIX_Dashboard_TabDataTable)()
                Dim objDashboardTabDataView2 As FENSALIXDataViewDataSet = FENSALIXDataViewDataSet.CreateDataView(objDashboardTabDataTable2)
                objDashboardTabDataView2.Columns.EnsureColumnsAreSelected(False, False, objDashboardTabDataTable.TabIDColumn)
                objDashboardTabDataView2.Filters.SetColumnFilter(objDashboardTabDataTable.TabIDColumn, strDisplayCriteriaID, FilterOperator.OperatorInList)
                objDashboardTabDataTable2.TableAdapter.Delete(objDashboardTabDataTable2, objDashboardTabDataView2)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Clones the template's tab and its widgets onto the given user in one dataset and saves it
    ''' once. TabID lets a caller keep a known ID; otherwise a new GUID is made.
    ''' OriginalTabTemplateID records the source template, which DeleteUserTabs can filter on later.
    ''' </summary>
    Public Shared Sub AddTabTemplateToUser(SystemUserID As Guid, TabTemplateID As Guid, TabOrder As Integer, IsTabLocked As Boolean, Optional TabID As Nullable(Of Guid) = Nothing)
        Dim ExistingTabID As Guid
        If Not TabID.HasValue Then
            ExistingTabID = Guid.NewGuid
        Else
            ExistingTabID = TabID.Value
        End If

        ' Value throws InvalidOperationException when the template has no tab, so the template's
        ' tab must already exist.
        Dim TemplateTabID As Nullable(Of Guid) = FENSALIX_Dashboard_TabTemplateDataTable.GetTabIDForTabTemplate(TabTemplateID)
        Dim TemplateTab As FENSALIX_Dashboard_TabRow = FENSALIX_Dashboard_TabDataTable.FindTab(TemplateTabID.Value)
        Dim TemplateTabWidgets As FENSALIX_Dashboard_WidgetDataTable = FENSALIX_Dashboard_WidgetDataTable.GetWidgetDataTableForTab(TemplateTabID.Value)

        Dim objDash As New FENSALIXDashboardTabDataSet()

        Dim newUserTab As FENSALIX_Dashboard_TabRow = objDash.Tab.NewRow
        newUserTab.TabID = ExistingTabID
        newUserTab.SystemUserID = SystemUserID
        newUserTab.Caption = TemplateTab.Caption
        newUserTab.IsLocked = IsTabLocked
        newUserTab.OriginalTabTemplateID = TabTemplateID
        newUserTab.TabOrder = TabOrder
        newUserTab.IsTabTemplate = False

        objDash.Tab.AddRow(newUserTab)

        ' Each widget is re-parented to the new tab, with its position, size, scale range, report,
        ' criteria and options copied as they are.
        For Each TemplateWidget As FENSALIX_Dashboard_WidgetRow In TemplateTabWidgets
            Dim NewWidget As FENSALIX_Dashboard_WidgetRow = objDash.Widget.NewRow
            NewWidget.TabID = ExistingTabID
            NewWidget.x = TemplateWidget.x
            NewWidget.y = TemplateWidget.y
            NewWidget.GridHeight = TemplateWidget.GridHeight
            NewWidget.GridWidth = TemplateWidget.GridWidth
            NewWidget.Caption = TemplateWidget.Caption
            NewWidget.IsLocked = TemplateWidget.IsLocked
            NewWidget.WidgetTypeID = TemplateWidget.WidgetTypeID
            NewWidget.ReportID = TemplateWidget.ReportID
            NewWidget.MinScale = TemplateWidget.MinScale
            NewWidget.MaxScale = TemplateWidget.MaxScale
            NewWidget.Criteria = TemplateWidget.Criteria
            NewWidget.WidgetOptions = TemplateWidget.WidgetOptions

            objDash.Widget.AddRow(NewWidget)
        Next

        'Save the Dashboard - We don't care about versioning / saving dynamic report etc, so just save it
        objDash.Save()
    End Sub

    ''' <summary>
    ''' Returns an unquoted comma list such as id1,id2; an empty list gives an empty string.
    ''' </summary>
    Public Shared Function GetListOfUsersAsString(LstSystemUserID As List(Of Guid)) As String
        Dim strUsers As String = ""
        For Each gSystemUserID In LstSystemUserID
            strUsers = strUsers & IIf(strUsers.Length > 0, ",", "").ToString & gSystemUserID.ToString()
        Next
        Return strUsers
    End Function

    ''' <summary>
    ''' Removes the listed users' tabs, or only the tabs copied from one template when TabTemplateID
    ''' has a value. Widgets are removed first through DeleteTabWidgets, then the tabs themselves by
    ''' ID.
    ''' </summary>
    Public Shared Sub DeleteUserTabs(LstSystemUserID As List(Of Guid), TabTemplateID As Nullable(Of Guid))
        Dim strUsers As String = GetListOfUsersAsString(LstSystemUserID)
        Dim objTabTable As FENSALIX_Dashboard_TabDataTable = FENSALIXObjectFactory.CreateObject(Of FENSALIX_Dashboard_TabDataTable)()
        Dim objTabTableView As FENSALIXDataViewDataSet = FENSALIXDataViewDataSet.CreateDataView(objTabTable)
        objTabTableView.Columns.EnsureColumnsAreSelected(False, False, objTabTable.SystemUserIDColumn, objTabTable.OriginalTabTemplateIDColumn, objTabTable.TabIDColumn, objTabTable.TabOrderColumn)
        ' Uses the unquoted list from GetListOfUsersAsString, unlike the quoted list built in
        ' DeleteExistingDashboard.
        objTabTableView.Filters.SetColumnFilter(objTabTable.SystemUserIDColumn, strUsers, FilterOperator.OperatorInList)
        If TabTemplateID.HasValue Then
            objTabTableView.Filters.SetColumnFilter(objTabTable.OriginalTabTemplateIDColumn, TabTemplateID, FilterOperator.OperatorEquals)
        End If
        objTabTable.TableAdapter.Load(objTabTable, objTabTableView)
        ' When nothing matches, nothing is deleted.
        If objTabTable.Rows.Count > 0 Then
            Dim strTabIDs As String = FENSALIXDataSetLibrary.GetListFromColumn(objTabTable.TabIDColumn, False, False)
            FENSALIX_Dashboard_WidgetDataTable.DeleteTabWidgets(strTabIDs)

            Dim objTabTable2 As FENSALIX_Dashboard_TabDataTable = FENSALIXObjectFactory.CreateObject(Of FENSALIX_Dashboard_TabDataTable)()
            Dim objTabTableView2 As FENSALIXDataViewDataSet = FENSALIXDataViewDataSet.CreateDataView(objTabTable2)
            objTabTableView2.Columns.EnsureColumnsAreSelected(False, False, objTabTable2.TabIDColumn)
            objTabTableView2.Filters.SetColumnFilter(objTabTable2.TabIDColumn, strTabIDs, FilterOperator.OperatorInList)
            objTabTable2.TableAdapter.Delete(objTabTable2, objTabTableView2)
        End If
    End Sub
#End Region

End Class
