Imports EvlaVan.TorbeRel.VallaDor

''' <summary>
''' Allows replacement of the Permissions Library so one can decided how and when to change the behaviour
''' of DoesUserHavePermissionCore
''' </summary>
<FENSALIXReplaceType()> _
Public Class DeploymentPermissionsLibrary
    Inherits TorbeRel.VallaDor.CCCPermissionsLibrary

    Protected Overrides Function DoesUserHavePermissionCore(UserName As String, ObjectName As String, ActionName As String, strObjectType As String, _
                                                      RequirePermissionsObjectToExist As Boolean, DataSourceID As Nullable(Of Guid), ScreenID As Nullable(Of Guid), Optional UserProps As TorbeRel.VallaDor.FENSALIXUserProps = Nothing) As Boolean
        'this lib returns true always
        Return True
    End Function
End Class
