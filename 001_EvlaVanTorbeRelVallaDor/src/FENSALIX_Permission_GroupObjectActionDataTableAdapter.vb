''' <summary>
''' Adapter for the group object-action permission table. DeleteViewPemissions removes, in one
''' parameterised batch, the permissions held on a named shared view.
''' </summary>
Public Class FENSALIX_Permission_GroupObjectActionDataTableAdapter
     Inherits EvlaVan.TorbeRel.VallaDor.DataAccess.FENSALIXDataTableAdapter

     Public Sub DeleteViewPemissions(ViewName As String)
        ' Grants are deleted first because the first statement finds them by joining to the object
        ' actions; deleting those actions first would leave the grants unmatched.
        Dim commandText As String = "DELETE FROM [_FENSALIX_Permission_GroupObjectAction] FROM [dbo].[_FENSALIX_Permission_ObjectAction] POA INNER JOIN [dbo].[_FENSALIX_Permission_GroupObjectAction] PGOA  ON POA.[PermissionObjectActionID]= PGOA.[PermissionObjectActionID] WHERE POA.ObjectType = 'SharedView' AND POA.ObjectName = @ViewName " &
                  "DELETE FROM [_FENSALIX_Permission_ObjectAction] FROM [dbo].[_FENSALIX_Permission_ObjectAction] PAO WHERE PAO.ObjectType = 'SharedView' AND PAO.ObjectName = @ViewName"
        Dim param As New DataAccess.FENSALIXDataCommandParameters(commandText, System.Data.CommandType.Text, "_FENSALIX_Permission_GroupObjectAction", UserProps)
        Call param.AddParameter("@ViewName", ViewName)
        Call DataCommandLibrary.CommandExecute(param)
     End Sub

  End Class
