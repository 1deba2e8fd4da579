''' <summary>Represents the FENSALIX_Permission_GroupUser DataTable.</summary>
Public Class FENSALIX_Permission_GroupUserDataTable
	Inherits baseFENSALIX_Permission_GroupUserDataTable

	<Obsolete("Use FENSALIXObjectFactory to create this DataTable")> _
	Public Sub New()
	End Sub
	''' <summary>
	''' The Boolean is never read. This overload only gives subclasses a constructor that is not
	''' marked Obsolete.
	''' </summary>
	Protected Sub New(ThisOverloadIgnoresObsoleteWarning As Boolean)
		MyBase.New()
	End Sub

	Public Overrides Sub JustBuiltSelectCommandText(ByVal CommandText As String)
		MyBase.JustBuiltSelectCommandText(CommandText)
	End Sub

	''' <summary>
	''' Given an array of PermissionGroup GUIDs, find all the userIDs that should be able to see objects
	''' assigned to those groups.
	''' e.g. MailDoc Folders can be assigned to one or more groups. Anyone who is a member of one or more of those groups
	'''      should be able to view the contents of those folders.
	''' </summary>
	Public Shared Function FindUserIDsForGroups(ParamArray GroupIDs() As Guid) As Guid()
		Dim UserIDs As New List(Of Guid)
		' Nothing or an empty array returns an empty array without loading anything.
		If GroupIDs Is Nothing = False AndAlso GroupIDs.Length > 0 Then
			Dim Perm_GroupUserDT As FENSALIX_Permission_GroupUserDataTable = FENSALIXObjectFactory.CreateObject(Of FENSALIX_Permission_GroupUserDataTable)()
			Dim Perm_GroupUserDV As FENSALIXDataViewDataSet = FENSALIXDataViewDataSet.CreateDataView(Perm_GroupUserDT)
			Perm_GroupUserDV.Columns.AddPKColumns()
			Perm_GroupUserDV.Columns.EnsureColumnIsSelected(False, False, Perm_GroupUserDT.SystemUserIDColumn)
			'Set up a filter for the permission group guids.
			Dim GroupIDsAsString As New Text.StringBuilder()
			For Each GroupID As Guid In GroupIDs
				If GroupIDsAsString.Length > 0 Then GroupIDsAsString.Append(",")
				GroupIDsAsString.Append(GroupID.ToString)
			Next
			Perm_GroupUserDV.Filters.SetColumnFilter(Perm_GroupUserDT.PermissionGroupIDColumn, GroupIDsAsString.ToString, FilterOperator.OperatorInList)
			Perm_GroupUserDT.TableAdapter.Load(Perm_GroupUserDT, Perm_GroupUserDV)
			For Each GroupUserRow As FENSALIX_Permission_GroupUserRow In Perm_GroupUserDT
				' A user in several of the given groups is loaded once per group, so duplicates
				' are dropped here and the order of first appearance is kept. A row without a
				' SystemUserID makes Value throw.
				If UserIDs.Contains(GroupUserRow.SystemUserID.Value) = False Then
					UserIDs.Add(GroupUserRow.SystemUserID.Value)
				End If
			Next
		End If
		Return UserIDs.ToArray()
	End Function
	Friend Overrides Sub CustomDefaultValues(Row As FENSALIXDataRow)
		MyBase.CustomDefaultValues(Row)
		Dim NewRow As FENSALIX_Permission_GroupUserRow = Row
		NewRow.IsFixed = False 'Always false for permission group user rows created in the UI.
	End Sub

	Private Function GetGroupNameFromGroupID(ByVal GroupID As Guid) As String
		' Guid.Empty is rejected before any query runs.
		FENSALIXCheck.CheckCondition(GroupID <> Guid.Empty, "The GroupID cannot be nothing")
		Dim Perm_GroupDT As FENSALIX_Permission_GroupDataTable = FENSALIXObjectFactory.CreateObject(Of FENSALIX_Permission_GroupDataTable)(Me)
		Dim Perm_GroupDV As FENSALIXDataViewDataSet = FENSALIXDataViewDataSet.CreateDataView(Perm_GroupDT)
		Perm_GroupDV.Columns.AddAllColumns(True, False)
		Perm_GroupDV.Filters.AddRow(LogicAndOr.And, Perm_GroupDT.PermissionGroupIDColumn, FilterOperator.OperatorEquals, GroupID, False)
		Perm_GroupDT.TableAdapter.Load(Perm_GroupDT, Perm_GroupDV)
		' When no row or more than one row matches, the Guid text is returned, so the caller
		' always gets a non-empty string.
		If Perm_GroupDT.Rows.Count = 1 Then
			Return Perm_GroupDT(0).GroupName
		Else
			Return GroupID.ToString
		End If
	End Function

	Protected Overrides Sub CustomAutoUpdateColumn(e As CCCDataColumnChangeEventArgs(Of FENSALIX_Permission_GroupUserRow))
		MyBase.CustomAutoUpdateColumn(e)
		If e.Column.ColumnName = "PermissionGroupID" Then
			' The name is only refreshed when a group ID is set. Clearing the ID leaves the old
			' name in place.
			If e.Row.PermissionGroupID.HasValue = True Then
				e.Row.PermissionGroupName = GetGroupNameFromGroupID(e.Row.PermissionGroupID.Value)
			End If
		End If
	End Sub

	Public Shared Sub AddNewGroupUser(GroupName As String, UserName As String)
		Dim PermGroupUserDT As FENSALIX_Permission_GroupUserDataTable = FENSALIXObjectFactory.CreateObject(Of FENSALIX_Permission_GroupUserDataTable)()
		PermGroupUserDT.TableAdapter.AddNewSystemUser(GroupName, UserName)
	End Sub

	Public Overrides Function GetAdditionalDataSourcesForInvalidateCache() As String()
		'This overload needs to exist to return the otherdatasource _FENSALIX_SystemUser because
		'a call to systemuser.logout calls FENSALIX.resetpersistantvariables
		'there isn't a change to system user,
		'and we need a way to check and make sure anyone who is logged in as an older user gets logged out
		Return New String() {"_FENSALIX_SystemUser"}
	End Function

	Public Overrides Sub DefaultValuesFromMetaData(Row As FENSALIXDataRow)
	End Sub

	Public Overrides Sub SetLinkedColumns(Row As FENSALIXDataRow, ColumnsAlreadyLoaded() As FENSALIXDataColumn, LinkedColumnsNeeded() As FENSALIXDataColumn)
	End Sub

End Class
