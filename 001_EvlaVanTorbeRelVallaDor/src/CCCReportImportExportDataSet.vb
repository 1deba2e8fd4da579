' Extends the report dataset with two permission tables, so a report and its permission rows can
' be loaded and saved as one unit. Load copies every table of a stored report into this dataset
' inside a transaction, then pulls in the related permissions. SaveCore marks every row as added
' and prunes group permissions whose group is not matched by ID and name. It then renames object
' actions after the report and resets keys before handing over to the base save.
Imports EvlaVan.Data.Common

Public Class CCCReportImportExportDataSet
  Inherits TorbeRel.VallaDor.CCCReportDataSet

  Protected Overrides Sub InitClass()
    MyBase.InitClass()

    EnsureTableIsAdded(CCCObjectFactory.CreateObject(Of CCC_Permission_GroupObjectActionDataTable)(Me))
    EnsureTableIsAdded(CCCObjectFactory.CreateObject(Of CCC_Permission_ObjectActionDataTable)(Me))

    AutoAddRelationsToParentTable(Me.PermissionObjectAction)
  End Sub

  Public ReadOnly Property PermissionObjectAction() As CCC_Permission_ObjectActionDataTable
    Get
      Return CType(Tables.Item("FENSALIX_Permission_ObjectAction"), CCC_Permission_ObjectActionDataTable)
    End Get
  End Property

  Public ReadOnly Property PermissionGroupObjectAction() As CCC_Permission_GroupObjectActionDataTable
    Get
      Return CType(Tables.Item("CCC_Permission_GroupObjectAction"), CCC_Permission_GroupObjectActionDataTable)
    End Get
  End Property

  Public Shared Function FindReport(ByVal ReportID As Guid, ByVal EnsureDocumentTextIsLoaded As Boolean) As CCCReportImportExportDataSet
    ' Any failure while loading is passed on to the caller with its cause.
    Try
      Dim ds As CCCReportImportExportDataSet = CCCObjectFactory.CreateObject(Of CCCReportImportExportDataSet)()
      ds.Load(ReportID, EnsureDocumentTextIsLoaded)
      Return ds
    Catch ex As Exception
      Throw
    End Try
  End Function

  ''' <summary>
  ''' All stored groups are loaded with only their key and GroupName. The AcceptChanges at 346 first
  ''' makes every row Unchanged, so Delete only marks rows and For Each can keep going. The second
  ''' AcceptChanges removes the marked rows, and the rest are marked as added again. For example, a
  ''' row for group G named "Admins" is kept when G is stored as "admins", because the name compare
  ''' ignores case.
  ''' </summary>
  Private Sub RemoveAnyNonPermissionsReferencedByUnknownGroups()
    'Ensure all linked permissions exist
    Dim grpTable As CCC_Permission_GroupDataTable = CCCObjectFactory.CreateObject(Of CCC_Permission_GroupDataTable)(Me)
    Dim dv As CCCDataViewDataSet = CCCDataViewDataSet.CreateDataView(grpTable)
    dv.Columns.AddPKColumns()
    dv.Columns.EnsureColumnIsSelected(False, False, grpTable.GroupNameColumn)
    grpTable.TableAdapter.Load(grpTable, dv)
    Me.PermissionGroupObjectAction.AcceptChanges()
    For Each row As CCC_Permission_GroupObjectActionRow In Me.PermissionGroupObjectAction
      ' A row without a group name first has its linked columns filled from the database, so the
      ' name comparison below has something to match.
      If Len(row.GroupName) = 0 Then
        row.Table.SetLinkedColumnValuesFromDatabase(row)
      End If
      If grpTable.Where(Function(r) row.PermissionGroupID.HasValue AndAlso r.PermissionGroupID.Value = row.PermissionGroupID.Value AndAlso String.Equals(r.GroupName, row.GroupName, StringComparison.OrdinalIgnoreCase)).FirstOrDefault Is Nothing Then
        row.Delete()
      End If
    Next
    Me.PermissionGroupObjectAction.AcceptChanges()
    CCCDataSetLibrary.MarkRowsAsAdded(Me.PermissionGroupObjectAction)
  End Sub

  Private Sub LoadRelatedPermissions()
    ' A report whose IsMessage is Nothing is treated as not a message.
    Dim IsMessage As Boolean = Me.ReportRow.IsMessage.GetValueOrDefault
    CCCPermissionObjectDataSet.LoadForReport(Me, IsMessage, Me.PermissionObjectAction, Me.PermissionGroupObjectAction)
  End Sub

  ''' <summary>
  ''' Load data for a report. Note that when saving data, this data is transplanted into the system's data.
  ''' Thus, ALL reports are stored with a new report ID, such that saving a report will always create a new
  ''' report.
  ''' </summary>
  Public Overloads Sub Load(ByVal ReportID As Guid, ByVal EnsureDocumentTextIsLoaded As Boolean)
    ' Everything is read inside one transaction, and tran.Complete is reached only if no step
    ' throws.
    Using tran As New CCCTransactionScope
      Dim ds As CCCReportDataSet = CCCMetaData.GetReport(ReportID)

      'Ensure that we have loaded any document
      If EnsureDocumentTextIsLoaded Then
        ds.Report.EnsureDocumentTextIsLoaded(ds.Report(0))
      End If

      Dim HoldEnforce As Boolean = Me.EnforceConstraints
      Me.EnforceConstraints = False
      Try
        'Copy data
        For Each t As DataTable In ds.Tables
          Dim destT As DataTable = Me.FindTableByTableName(t.TableName)
          ' Every table in the stored report must exist here by name, otherwise loading stops with
          ' this check.
          CCCCheck.CheckCondition(destT IsNot Nothing, "Could not get destination table for source table '" & t.TableName & "'")
          destT.AcceptChanges()
          ' Existing rows are cleared before the copy, and the AcceptChanges after import leaves
          ' every copied row Unchanged.
          destT.Clear()
          For Each row As CCCDataRow In t.Select
            destT.ImportRow(row)
          Next
          destT.AcceptChanges()
        Next
        LoadRelatedPermissions()
      Finally
        ' The caller's EnforceConstraints setting is restored even when copying fails.
        Me.EnforceConstraints = HoldEnforce
      End Try
      tran.Complete()
    End Using
  End Sub

  Protected Overrides Sub SaveCore(ByVal IgnoreValidation As Boolean)
    For Each t As DataTable In Me.Tables
      Dim temp As CCCDataTable = CType(t, CCCDataTable)
      If temp IsNot Nothing Then
        temp.MarkAllColumnsAsLoaded()
      End If
      ' Each row in each table is marked as added so the base save inserts it instead of updating
      ' it.
      CCCDataSetLibrary.MarkRowsAsAdded(t)
    Next

    ' Pruning runs after the marking above because it resets row states itself and re-marks its
    ' own table at the end.
    RemoveAnyNonPermissionsReferencedByUnknownGroups()

    For Each perm As CCC_Permission_ObjectActionRow In Me.PermissionObjectAction
      ' Every object action takes the current report name. This relies on ReportRow finding
      ' exactly one report row.
      perm.ObjectName = Me.ReportRow.ReportName
    Next

    ' Set local IDs
    CCCDataSetLibrary.ChangeRowsGUIDPrimaryKey(Me.PermissionObjectAction)
    CCCDataSetLibrary.ChangeRowsGUIDPrimaryKey(Me.PermissionGroupObjectAction)

    MyBase.SaveCore(IgnoreValidation)
  End Sub


End Class
