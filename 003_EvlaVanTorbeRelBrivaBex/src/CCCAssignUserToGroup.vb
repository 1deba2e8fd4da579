' Details form that adds a user to a permission group. For new records, the group lookup hides the
' all-users group. Saving is refused with a message when no group is chosen or when the user
' already belongs to the chosen group. UserIsAssignedToGroup runs that membership check as a
' filtered load into a new table.
Imports EvlaVan.TorbeRel.VallaDor

Public Class CCCAssignUserToGroup
    Inherits CCCbaseDetailsForm(Of VallaDor.FENSALIX_Permission_GroupUserRow, VallaDor.FENSALIXDataSet)

    Public Sub New()
        InitializeComponent()

    End Sub

    Public Overloads Overrides Sub InitialiseFormForDataRow(ByVal Row As VallaDor.FENSALIX_Permission_GroupUserRow, ByVal MakeFieldsReadOnly As Boolean)
        MyBase.InitialiseFormForDataRow(Row, MakeFieldsReadOnly)

        ' Only new records get the filtered lookup, and an existing row opens with the lookup
        ' unfiltered.
        If Me.FormDataMode = FormDataMode.NewRecord Then

            ' Set the Permission Group lookup to exclude the AllUsersGroup
            Dim L As CCCLookup = Me.PermissionGroupIDCCCField.Lookup
            Dim PermissionGroupDataTable As VallaDor.FENSALIX_Permission_GroupDataTable = TryCast(L.DataTable, VallaDor.FENSALIX_Permission_GroupDataTable)
            Dim AllUsersGroup As System.Guid = CCCPermissionsLibrary.GetAllUsersGroupID()

            ' The filter is skipped when no all-users group ID is found (Guid.Empty) or when the
            ' lookup's table is not the permission group table, because the filter needs that
            ' typed table's column.
            If AllUsersGroup <> Guid.Empty AndAlso Not PermissionGroupDataTable Is Nothing Then
                L.DataView.Filters.SetColumnFilter(PermissionGroupDataTable.PermissionGroupIDColumn, AllUsersGroup, FilterOperator.OperatorNotEquals)
                Me.PermissionGroupIDCCCField.Lookup = L
            End If

        End If

    End Sub

    Private Function UserIsAssignedToGroup() As Boolean

        ' Check to see if a record exists with this key (only checks active records)

        Dim UserIsAssigned As Boolean = False

        ' This is called only after StoreChangesIfValid has rejected a blank field.
        Dim PermissionGroup As System.Guid = CType(Me.PermissionGroupIDCCCField.Value, System.Guid)

        Dim UserForGroup = CCCObjectFactory.CreateObject(Of VallaDor.FENSALIX_Permission_GroupUserDataTable)(Me)
        Dim TempDV As CCCDataViewDataSet = CCCDataViewDataSet.CreateDataView(UserForGroup)
        TempDV.Columns.AddAllColumns(True, False)
        TempDV.Filters.SetColumnFilter(UserForGroup.PermissionGroupIDColumn, PermissionGroup, FilterOperator.OperatorEquals)
        TempDV.Filters.SetColumnFilter(UserForGroup.SystemUserIDColumn, DataRow.SystemUserID, FilterOperator.OperatorEquals)
        UserForGroup.TableAdapter.Load(UserForGroup, TempDV)
        If UserForGroup.Count > 0 Then UserIsAssigned = True

        Return UserIsAssigned

    End Function

    ''' <summary>
    ''' When a rule fails, the method returns its own error list without calling the base, so
    ''' nothing is stored. Only when both rules pass does the base save run, and its result is
    ''' returned.
    ''' </summary>
    Protected Friend Overrides Function StoreChangesIfValid(ByVal IgnoreDataConflicts As Boolean) As VallaDor.FENSALIXBrokenRulesList

        ' Create a temporary BrokenRulesList
        Dim ValidationErrors As New VallaDor.FENSALIXBrokenRulesList

        If CCCBlankLibrary.IsBlank(Me.PermissionGroupIDCCCField.Value) Then
            ValidationErrors.Add("No Permission Group is selected")
            Return ValidationErrors
        End If

        ' An existing record whose group has not changed would find itself, so it is not checked
        Dim GroupIsUnchanged As Boolean = Me.FormDataMode <> FormDataMode.NewRecord AndAlso DataRow.HasVersion(System.Data.DataRowVersion.Original) AndAlso _
            DataRow(DirectCast(DataRow.Table, VallaDor.FENSALIX_Permission_GroupUserDataTable).PermissionGroupIDColumn, System.Data.DataRowVersion.Original).Equals(Me.PermissionGroupIDCCCField.Value)

        ' Example: an existing row loaded with group G and saved still on G has GroupIsUnchanged
        ' true and skips the lookup. Moving it to group H, or saving any new record, runs the
        ' check.
        If Not GroupIsUnchanged AndAlso Me.UserIsAssignedToGroup() Then
            ValidationErrors.Add("The User is already assigned to the selected Permission Group.")
            Return ValidationErrors
        Else
            Return MyBase.StoreChangesIfValid(IgnoreDataConflicts)
        End If

    End Function


End Class
