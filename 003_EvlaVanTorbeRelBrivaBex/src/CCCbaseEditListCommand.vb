' Defines a base for grid commands that act on one selected list row. Derived classes supply
' ExecuteListCommand. ExecuteCore runs it only when SelectedListRow resolves, and shows a warning
' otherwise. GetIsEnabled starts from the base result, requires visibility and exactly one
' selected record, and adds a permission check when the list is shared.
Imports EvlaVan.TorbeRel.VallaDor
Public MustInherit Class CCCbaseEditListCommand
    Inherits CCCbaseGridCommand

#Region "Overrides"

    Protected MustOverride Sub ExecuteListCommand(ByVal ctl As Control)

    Protected Overrides Sub ExecuteCore(ByVal ctl As Control)
        If Me.SelectedListRow Is Nothing Then
            FENSALIXMessagePresentation.ShowMessage("No list is currently selected.", "No List Selected", ctl.FindForm(), ctl, MessageIconType.WarningMessage)
        Else
            ExecuteListCommand(ctl)
        End If

    End Sub

    Public Overrides Function GetIsEnabled() As Boolean
        Dim blnEnabled As Boolean = MyBase.GetIsEnabled()

        If IsVisible Then
            ' Both selection flags are checked, so a grid reporting a single record while also
            ' flagging multiples stays disabled.
            blnEnabled = blnEnabled AndAlso Not Me.Grid Is Nothing AndAlso Me.Grid.IsSingleRecordSelected AndAlso Not Me.Grid.AreMultipleRecordsSelected AndAlso Not Me.Grid.SelectedRow Is Nothing
        Else
            blnEnabled = False
        End If

        Dim rowList As FENSALIX_ListRow = Me.SelectedListRow
        ' A null IsShared counts as not shared. The permission check runs only here, after rowList
        ' is known to be non-null.
        If Not rowList Is Nothing AndAlso rowList.IsShared.GetValueOrDefault() Then
            'Shared List - Check if the user has permission
            Return blnEnabled AndAlso DoesUserHaveEditPermissionForSharedLists
        End If

        Return blnEnabled

    End Function

#End Region

    Public ReadOnly Property SelectedListRow() As FENSALIX_ListRow
        Get
            If Me.Grid Is Nothing Then Return Nothing
            ' TryCast yields Nothing when the selected row is not a list row, so such rows count
            ' as no selection.
            Return TryCast(Me.Grid.SelectedRow, FENSALIX_ListRow)
        End Get
    End Property

    Public Overridable ReadOnly Property DoesUserHaveEditPermissionForSharedLists() As Boolean
        Get
            ' Dereferences SelectedListRow without a null check, so callers must first confirm a
            ' list row is selected.
            Return Me.SelectedListRow.Table.DoesUserHaveEditPermissionForSharedLists
        End Get
    End Property

End Class
