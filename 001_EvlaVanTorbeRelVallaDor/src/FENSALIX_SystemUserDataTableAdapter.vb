' Handles saving and deleting system users. A filtered delete of users becomes one command batch.
' It first removes the users' dashboard widgets, tabs, home page personalisations and permission
' group memberships, then the users themselves, and fixed users are excluded. Saving stamps new
' users with the default signatures from the single system signature row. It then calls the
' permissions library, so group membership is brought into line after every save.
Imports EvlaVan.TorbeRel.VallaDor.DataAccess

Public Class FENSALIX_SystemUserDataTableAdapter

  Inherits EvlaVan.TorbeRel.VallaDor.DataAccess.FENSALIXDataTableAdapter

  ''' <summary>
  ''' Builds the child deletes from the same caller criteria as the user delete, then puts their
  ''' command texts ahead of it. The filter passed in is changed in place: it gains the IsFixed row
  ''' and still holds it after this returns.
  ''' </summary>
  Public Overrides Function BuildDeleteCommandForFilter(data As FENSALIXDataTable, filter As FENSALIXDataViewDataSet, IncludeChildData As Boolean) As FENSALIXDataCommandParameters
    ' Delete User is checked in the Definition by checking for the existence of 
    ' System Permissions to the user

    Dim dtPermissionGroupUsers As FENSALIX_Permission_GroupUserDataTable = FENSALIXObjectFactory.CreateObject(Of FENSALIX_Permission_GroupUserDataTable)(Me)
    Dim dstViewPermissionGroupUsers As FENSALIXDataViewDataSet = FENSALIXDataViewDataSet.CreateDataView(dtPermissionGroupUsers)
    ' Copied before the IsFixed row is added below, so this view carries the caller's criteria;
    ' the deleted users' IDs are set on it further down.
    dstViewPermissionGroupUsers.Filters.ImportFilterRows(filter.Filters.Select(), False, False)

    Dim dtSystemUsers As FENSALIX_SystemUserDataTable = CType(data, FENSALIX_SystemUserDataTable)
    ' 31/1/22 - also add a filter for the user being deleted not to be fixed
    filter.Filters.AddRow(LogicAndOr.[And], dtSystemUsers.IsFixedColumn, FilterOperator.OperatorEquals, False, False)

    ' Built after the IsFixed row is added, so the user delete skips fixed users. This parameters
    ' object is the one returned, and it carries the combined text.
    Dim cmdUsers As FENSALIXDataCommandParameters = MyBase.BuildDeleteCommandForFilter(dtSystemUsers, filter, IncludeChildData)

    ' The users this deletes: the rows below go only with them, so a fixed user keeps its own.
    Dim dtDeletedUsers As FENSALIX_SystemUserDataTable = FENSALIXObjectFactory.CreateObject(Of FENSALIX_SystemUserDataTable)(Me)
    Dim dstViewDeletedUsers As FENSALIXDataViewDataSet = FENSALIXDataViewDataSet.CreateDataViewDefault(dtDeletedUsers)
    dstViewDeletedUsers.Filters.ImportFilterRows(filter.Filters.Select(), False, False)
    dtDeletedUsers.Load(dstViewDeletedUsers)
    ' The IDs are read now, while the command is built, from rows loaded with the caller's
    ' criteria plus IsFixed = False. Each child delete below is narrowed to these IDs.
    Dim UserIDList As String = FENSALIXDataSetLibrary.GetListFromColumn(dtDeletedUsers.SystemUserIDColumn, False, False)
    dstViewPermissionGroupUsers.Filters.SetColumnFilter(dtPermissionGroupUsers.SystemUserIDColumn, UserIDList, FilterOperator.OperatorInList)

    ' Also Delete all the dashboard Tabs for this user
    Dim dtHomePagePersonalisation As FENSALIX_WebHomePagePersonalisationDataTable = FENSALIXObjectFactory.CreateObject(Of FENSALIX_WebHomePagePersonalisationDataTable)(Me)
    Dim dstViewHomePagePersonalisation As FENSALIXDataViewDataSet = FENSALIXDataViewDataSet.CreateDataView(dtHomePagePersonalisation)
    dstViewHomePagePersonalisation.Filters.ImportFilterRows(filter.Filters.Select(), False, False)
    ' The IsFixed row was just imported with the caller's criteria and is removed again, as this
    ' table has no such column: the deleted users' IDs stand for it.
    dstViewHomePagePersonalisation.Filters.RemoveColumnFilter(dtSystemUsers.IsFixedColumn)
    dstViewHomePagePersonalisation.Filters.SetColumnFilter(dtHomePagePersonalisation.SystemUserIDColumn, UserIDList, FilterOperator.OperatorInList)

    Dim dtTabs As FENSALIX_Dashboard_TabDataTable = FENSALIXObjectFactory.CreateObject(Of FENSALIX_Dashboard_TabDataTable)(Me)
    Dim dstViewTabs As FENSALIXDataViewDataSet = FENSALIXDataViewDataSet.CreateDataViewDefault(dtTabs)

    dstViewTabs.Filters.ImportFilterRows(filter.Filters.Select(), False, False)
    ' As with the personalisation view, the tab table has no IsFixed column, so the ID list stands
    ' in for it.
    dstViewTabs.Filters.RemoveColumnFilter(dtSystemUsers.IsFixedColumn)
    dstViewTabs.Filters.SetColumnFilter(dtTabs.SystemUserIDColumn, UserIDList, FilterOperator.OperatorInList)
    ' Tabs are loaded, not only filtered, because their IDs are needed to find the widgets, which
    ' link to tabs rather than to users.
    dtTabs.Load(dstViewTabs)

    Dim TabIDList As String = FENSALIXDataSetLibrary.GetListFromColumn(dtTabs.TabIDColumn, False, False)
    Dim dtWidgets As FENSALIX_Dashboard_WidgetDataTable = FENSALIXObjectFactory.CreateObject(Of FENSALIX_Dashboard_WidgetDataTable)(Me)
    Dim dstWidgets As FENSALIXDataViewDataSet = FENSALIXDataViewDataSet.CreateDataView(dtWidgets)
    ' Widgets are narrowed only by the tab ID list, not by the caller's criteria.
    dstWidgets.Filters.SetColumnFilter(dtWidgets.TabIDColumn, TabIDList, FilterOperator.OperatorInList)

    Dim cmdPermissions As FENSALIXDataCommandParameters = MyBase.BuildDeleteCommandForFilter(dtPermissionGroupUsers, dstViewPermissionGroupUsers, IncludeChildData)

    Dim cmdHomePagePersonalisations As FENSALIXDataCommandParameters = MyBase.BuildDeleteCommandForFilter(dtHomePagePersonalisation, dstViewHomePagePersonalisation, IncludeChildData)
    Dim cmdTabs As FENSALIXDataCommandParameters = MyBase.BuildDeleteCommandForFilter(dtTabs, dstViewTabs, IncludeChildData)
    Dim cmdWidgets As FENSALIXDataCommandParameters = MyBase.BuildDeleteCommandForFilter(dtWidgets, dstWidgets, IncludeChildData)

    ' Order matters: widgets go before their tabs, and tabs, personalisations and memberships go
    ' before the users, so each row is deleted before the row it refers to. Example: for one
    ' unfixed user with two tabs, the widgets on both tabs go first and the user row goes last.
    cmdUsers.CommandText = cmdWidgets.CommandText & " " & cmdTabs.CommandText & " " & cmdHomePagePersonalisations.CommandText & " " & cmdPermissions.CommandText & " " & cmdUsers.CommandText

    Return cmdUsers
  End Function

  ''' <summary>
  ''' Returns the system signature row only when exactly one exists; none or several give Nothing.
  ''' Errors are logged and also give Nothing, so a failing lookup does not stop a user save and
  ''' only leaves the signatures unset.
  ''' </summary>
  Private Function FindSystemSignatures() As FENSALIX_SystemSignatureRow
    Try
      Dim dtSystemSignature As FENSALIX_SystemSignatureDataTable = FENSALIXObjectFactory.CreateObject(Of FENSALIX_SystemSignatureDataTable)(Me)
      Dim validView As FENSALIXDataViewDataSet = FENSALIXDataViewDataSet.CreateDataView(dtSystemSignature)
      validView.Columns.AddAllColumns(False, False)

      dtSystemSignature.TableAdapter.Load(dtSystemSignature, validView)

      If dtSystemSignature.Count = 1 Then
        Return dtSystemSignature.Item(0)
      End If

      Return Nothing

    Catch ex As Exception
      FENSALIXApplicationLoggingLibrary.WriteException(ex)
      Return Nothing
    End Try

  End Function

  Public Overrides Sub Save(data As FENSALIXDataTable, rows() As System.Data.DataRow)
    Dim dr As FENSALIX_SystemSignatureRow = Nothing
    Dim blnHaveRetrievedSystemSignatureRow As Boolean = False

    For Each Row As DataRow In rows
      If Row.RowState = DataRowState.Added = True Then
        ' The lookup runs at most once per call, and only when an added row is met, so saves of
        ' edited users never query it.
        If blnHaveRetrievedSystemSignatureRow = False Then
          dr = FindSystemSignatures()
          blnHaveRetrievedSystemSignatureRow = True
        End If

        ' Only new rows get the defaults. With no signature row, they keep whatever values they
        ' already had.
        If dr IsNot Nothing Then
          With CType(Row, FENSALIX_SystemUserRow)
            .HTMLSignature = dr.DefaultHTMLSignature
            .RTFSignature = dr.DefaultRTFSignature
            .PlainTextSignature = dr.DefaultPlainTextSignature
          End With
        End If
      End If
    Next

    MyBase.Save(data, rows)

    ' Runs after every save, also when no row was added, so group membership follows whatever was
    ' just written.
    FENSALIXPermissionsLibrary.EnsureAllUsersBelongToCorrectGroups()

  End Sub

End Class
