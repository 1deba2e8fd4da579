' Decides whether a command that sets categories on grid records is enabled. It checks, in nested
' order, the grid's table, the user's edit permission, category support, the load state of the
' category column, the "AllowSetCategories" action permission, the record selection, and finally
' the grid's own flag for disabling category setting.
Option Strict Off
Option Explicit On

Imports System
Imports EvlaVan.TorbeRel.VallaDor
Public MustInherit Class FENSALIXBaseCategoryCommand
    Inherits CCCbaseGridCommand

    Public Overrides Function GetIsEnabled() As Boolean
        Dim objCategoryColumn As FENSALIXDataColumn

        If Me.Grid.DataTable IsNot Nothing Then
            objCategoryColumn = CType(Me.Grid.DataTable.Columns(FENSALIXDataTable.CategoryColumnName), FENSALIXDataColumn)
            If Me.DoesUserHaveEditPermission Then
                If Me.Grid.DataTable.SupportsCategories Then
                    ' Either of the two load flags on the category column is enough to continue.
                    If objCategoryColumn.IsColumnLoadedIgnore OrElse objCategoryColumn.IsColumnLoaded Then
                        If FENSALIXPermissionsLibrary.DoesUserHavePermission(FENSALIXAuthenticationLibrary.GetCurrentUserName(Nothing), "AllowSetCategories", "Allow", "Action", False) Then
                            If Me.Grid.IsSingleRecordSelected OrElse Me.Grid.AreMultipleRecordsSelected Then
                                Return Not Me.Grid.ShouldDisableSettingOfCategories
                            End If
                        End If
                    End If
                End If
            End If
        End If
        ' Any check that fails, including a missing table, falls through to here, so the command
        ' is disabled unless every check passes.
        Return False
    End Function

End Class
