' Details form that links a child permission group under a parent group. Validation adds two rules
' to the base checks: a child group must be chosen, and the pair must not already be stored. The
' second rule is tested by loading only the matching rows into a new table.
Imports EvlaVan.TorbeRel.VallaDor

Public Class CCCAssignGroupToGroup
    Inherits CCCbaseDetailsForm(Of VallaDor.CCC_Permission_GroupGroupRow, VallaDor.FENSALIXDataSet)

    Public Sub New()
        InitializeComponent()

    End Sub

    Private Function GroupIsAssignedToGroup() As Boolean

        ' Check to see if a record exists with this key (only checks active records)

        Dim GroupIsAssigned As Boolean = False

        ' This is reached only after ValidateForm has found the field not blank.
        Dim ChildPermissionGroup As System.Guid = CType(Me.ChildPermissionGroupIDCCCField.Value, System.Guid)

        Dim GroupForGroup = CCCObjectFactory.CreateObject(Of VallaDor.CCC_Permission_GroupGroupDataTable)(Me)
        Dim TempDV As CCCDataViewDataSet = CCCDataViewDataSet.CreateDataView(GroupForGroup)
        TempDV.Columns.AddAllColumns(True, False)
        TempDV.Filters.SetColumnFilter(GroupForGroup.ChildPermissionGroupIDColumn, ChildPermissionGroup, FilterOperator.OperatorEquals)
        ' The parent ID comes from the edited row and the child ID from the field, so the two
        ' filters select exactly the pair about to be saved.
        TempDV.Filters.SetColumnFilter(GroupForGroup.ParentPermissionGroupIDColumn, DataRow.ParentPermissionGroupID, FilterOperator.OperatorEquals)
        GroupForGroup.TableAdapter.Load(GroupForGroup, TempDV)
        If GroupForGroup.Count > 0 Then GroupIsAssigned = True

        Return GroupIsAssigned

    End Function

    Protected Friend Overrides Function ValidateForm() As VallaDor.FENSALIXBrokenRulesList
        ' These rule messages are added to the list the base validation returns.
        Dim ValidationErrors As VallaDor.FENSALIXBrokenRulesList = MyBase.ValidateForm()

        If CCCBlankLibrary.IsBlank(Me.ChildPermissionGroupIDCCCField.Value) Then
            ValidationErrors.Add("No Permission Group is selected")
        Else
            If Me.GroupIsAssignedToGroup Then
                ValidationErrors.Add("The Group is already assigned to the selected Permission Group.")
            End If
        End If
        Return ValidationErrors

    End Function

End Class
