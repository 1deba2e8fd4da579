''' <summary>
''' Loads and maintains open and edit permission rows for reports, messages and shared views.
''' </summary>
Public Class FENSALIXPermissionObjectDataSet
  Inherits FENSALIXDataSet

  Public Sub New()
    MyBase.New()
  End Sub

  Protected Overrides Sub InitClass()

    '--- ObjectActon & GroupObjectAction tables
    EnsureTableIsAdded(FENSALIXObjectFactory.CreateObject(Of FENSALIX_Permission_GroupObjectActionDataTable)(Me))
    EnsureTableIsAdded(FENSALIXObjectFactory.CreateObject(Of FENSALIX_Permission_ObjectActionDataTable)(Me))

    '--- Sets all relationships of object actions to their parent tables
    Me.AutoAddRelationsToParentTable(ObjectAction)

  End Sub

  Public ReadOnly Property ObjectAction() As FENSALIX_Permission_ObjectActionDataTable
    Get
      Return CType(Tables("FENSALIX_Permission_ObjectAction"), FENSALIX_Permission_ObjectActionDataTable)
    End Get
  End Property
  Public ReadOnly Property GroupObjectAction() As FENSALIX_Permission_GroupObjectActionDataTable
    Get
      Return CType(Tables("CCC_Permission_GroupObjectAction"), FENSALIX_Permission_GroupObjectActionDataTable)
    End Get
  End Property

  '--- Message & Report

  Public Overloads Shared Sub LoadForReport(ByVal Report As FENSALIXReportDataSet, ByVal IsMessage As Boolean, ByVal ObjectAction As FENSALIX_Permission_ObjectActionDataTable, ByVal GroupObjectAction As FENSALIX_Permission_GroupObjectActionDataTable)

    '-- Calculate the actual list of actions to fetch
    Dim strObjectType As String
    If IsMessage Then
      strObjectType = "Message"
    Else
      strObjectType = "Report"
    End If

    ' Uses the original name so a renamed report still finds its stored rows. A newly added
    ' report row has no original version, so its current name is used.
    Dim nameVersion As DataRowVersion = If(Report.ReportRow.HasVersion(DataRowVersion.Original), DataRowVersion.Original, DataRowVersion.Current)
    Dim strOriginalName As String = CStr(Report.ReportRow(Report.Report.ReportNameColumn, nameVersion))

    '-- We never allow Open or Edit security to be turned off for Messages or Reports
    With ObjectAction

      Dim objectView As FENSALIXDataViewDataSet = FENSALIXDataViewDataSet.CreateDataView(ObjectAction)
      objectView.Columns.AddAllColumns()

      objectView.Filters.SetColumnFilter(.ObjectNameColumn, strOriginalName)
      objectView.Filters.SetColumnFilter(.ObjectTypeColumn, strObjectType)
      ' The value is a quoted, comma separated list for the In operator.
      objectView.Filters.SetColumnFilter(.ActionNameColumn, "'Open','Edit'", FilterOperator.OperatorInList)
      .TableAdapter.Load(ObjectAction, objectView)

      ' Open is always ensured. Edit is added only for reports that are not fixed, and IsFixed
      ' Nothing counts as not fixed.
      If .Select().Where(Function(r) r.ActionName = "Open").FirstOrDefault() Is Nothing Then
        .AddRow(strOriginalName, strObjectType, "Open")
      End If

      If Not Report.ReportRow.IsFixed.GetValueOrDefault() AndAlso .Select().Where(Function(r) r.ActionName = "Edit").FirstOrDefault() Is Nothing Then
        .AddRow(strOriginalName, strObjectType, "Edit")
      End If

    End With

    '-- Finally fetch all rows for this user's groups
    With GroupObjectAction

      Dim groupView As FENSALIXDataViewDataSet = FENSALIXDataViewDataSet.CreateDataView(GroupObjectAction)
      groupView.Columns.AddAllColumns()

      ' Includes rows added just above, which have no group rows yet.
      Dim strPermissionActionIDs As String = FENSALIXDataSetLibrary.GetListFromColumn(ObjectAction.PermissionObjectActionIDColumn, False)

      groupView.Filters.SetColumnFilter(.PermissionObjectActionIDColumn, strPermissionActionIDs, FilterOperator.OperatorInList)
      .TableAdapter.Load(GroupObjectAction, groupView)

    End With

  End Sub

  '--------

  Public Overloads Sub LoadForReport(ByVal Report As FENSALIXReportDataSet, ByVal IsMessage As Boolean)

    LoadForReport(Report, IsMessage, Me.ObjectAction, Me.GroupObjectAction)

  End Sub


  Public Overloads Shared Sub LoadForView(ByVal viewToLoadFor As FENSALIXDataViewDataSet, ByVal ObjectAction As FENSALIX_Permission_ObjectActionDataTable, ByVal GroupObjectAction As FENSALIX_Permission_GroupObjectActionDataTable)

    Dim strObjectName As String = viewToLoadFor.DataViewPermissionName

    ' An empty or Nothing name loads nothing and adds no permission row.
    If Len(strObjectName) = 0 Then Exit Sub

    Dim strObjectType As String = "SharedView"
    Dim strAction As String = "Open"

    '-- Load Permission objects for this view's permission security
    With ObjectAction

      Dim objectView As FENSALIXDataViewDataSet = FENSALIXDataViewDataSet.CreateDataView(ObjectAction)
      objectView.Columns.AddAllColumns()

      objectView.Filters.SetColumnFilter(.ObjectNameColumn, strObjectName)
      objectView.Filters.SetColumnFilter(.ObjectTypeColumn, strObjectType)
      objectView.Filters.SetColumnFilter(.ActionNameColumn, strAction)
      .TableAdapter.Load(ObjectAction, objectView)

      ' The count covers the whole table, not only the rows loaded by this call.
      If .Count < 1 Then
        '-- No view permission object. Add one (each view has exactly 1 permission objectaction)
        .AddRow(strObjectName, strObjectType, strAction)
      End If

    End With

    '-- Load GroupObjectAction rows for this view permission object
    With GroupObjectAction

      Dim groupView As FENSALIXDataViewDataSet = FENSALIXDataViewDataSet.CreateDataView(GroupObjectAction)
      groupView.Columns.AddAllColumns()

      ' Uses the first row, which assumes a view has exactly one permission object action.
      groupView.Filters.AddRow(LogicAndOr.And, .PermissionObjectActionIDColumn, FilterOperator.OperatorEquals, ObjectAction(0).PermissionObjectActionID, False)

      .TableAdapter.Load(GroupObjectAction, groupView)

    End With

  End Sub

  Public Overloads Sub LoadForView(ByVal viewToLoadFor As FENSALIXDataViewDataSet)
    LoadForView(viewToLoadFor, Me.ObjectAction, Me.GroupObjectAction)
  End Sub

  Public Sub UpdateViewPermissionsReadyForSave(ByVal v As FENSALIXDataViewDataSet)

    '-- If the Name of the view has changed then we need to update 
    For Each r In Me.ObjectAction
      ' Every loaded row takes the current name, so any rename is stored on save.
      r.ObjectName = v.DataViewPermissionName
    Next

  End Sub

  Public Sub DeleteViewPemissions(ByVal v As FENSALIXDataViewDataSet)

    Dim strName As String = v.DataViewPermissionName

    '-- Ask the adapter to delete all these perm rows for us
    Me.GroupObjectAction.TableAdapter.DeleteViewPemissions(strName)

  End Sub

  Public Function FindSinglePermissionObjectActionIDForActionName(ByVal strActionName As String) As Guid?
    ' Single quotes are doubled for the filter expression. Zero or several matches both return
    ' Nothing.
    Dim rows() = Me.ObjectAction.Select(Me.ObjectAction.ActionNameColumn.ColumnName & "='" & Strings.Replace(strActionName, "'", "''") & "'")
    If rows.Length = 1 Then
      Return CType(rows(0), FENSALIX_Permission_ObjectActionRow).PermissionObjectActionID
    Else
      Return Nothing
    End If

  End Function

End Class
