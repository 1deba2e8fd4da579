' Details form that assigns an object action to a permission group. Its Find button opens the
' chosen group's details for viewing.
Imports EvlaVan.TorbeRel.VallaDor

Public Class CCCAssignObjectActionToGroup
    Inherits CCCbaseDetailsForm(Of VallaDor.FENSALIX_Permission_GroupObjectActionRow, VallaDor.FENSALIXPermissionObjectDataSet)

    Public Sub New()
        InitializeComponent()

    End Sub

    Private Sub PermissionGroupIDCCCField_FindButtonClicked(ByVal sender As Object, ByVal e As System.EventArgs) Handles PermissionGroupIDCCCField.FindButtonClicked
        ' When no group is chosen, the click does nothing.
        If Me.DataRow.PermissionGroupID.HasValue Then

            ' Open details of the selected Permission Group on its Users tab
            Dim PermissionGroupForm As CCCPermissionGroupDetails = CCCObjectFactory.CreateObject(Of CCCPermissionGroupDetails)(Me)

            ' Both are set before OpenDetailsForm, so the group form opens read-only on its Users
            ' tab.
            PermissionGroupForm.MakeReadOnly = True
            PermissionGroupForm.tabDetails.SelectedTab = PermissionGroupForm.pagUsers

            CCCFormOpener.OpenDetailsForm(PermissionGroupForm, Me.DataRow.PermissionGroupID, Me)

        End If

    End Sub

End Class
