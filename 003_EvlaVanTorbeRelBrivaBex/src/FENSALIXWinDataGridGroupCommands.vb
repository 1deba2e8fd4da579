''' <summary>
''' Grouping commands for the grid menu. Group-by sets IsGroupingColumn on the data view column row
''' that matches the selected column, and remove-all clears that flag on every column row; both then
''' call DataViewHasChanged. The expand and collapse commands share one ExecuteCore, and the
''' collapse subclass only overrides ShouldCollapse.
''' </summary>
Public Class FENSALIXGridGroupByColumnCommand
	Inherits CCCbaseWinDataGridSelectedColumnCommand

	Public Sub New()
		SetProperties("Group By Column", Nothing, Nothing)
	End Sub
	Public Overrides Function GetIsVisible() As Boolean
		Dim Disable As Boolean = False
		' Hidden when there is no selected column, when no data view column matches its name, or
		' when it is already grouping. GetValueOrDefault treats an unset flag as not grouping.
		If WinDataGrid IsNot Nothing AndAlso WinDataGrid.SelectedColumn IsNot Nothing Then
			Dim DataColumnRow As TorbeRel.VallaDor.FENSALIX_DataView_ColumnRow = WinDataGrid.DataView.Columns.FindByDataViewColumnName(WinDataGrid.SelectedColumn.ColumnName)
			If DataColumnRow IsNot Nothing Then
				If DataColumnRow.IsGroupingColumn.GetValueOrDefault = True Then
					Disable = True
				Else
					Disable = False
				End If
			Else
				Disable = True
			End If
		Else
			Disable = True
		End If
		Return MyBase.GetIsVisible() AndAlso Disable = False
	End Function
	Protected Overrides Sub ExecuteCore(ByVal ctl As Control)
		If WinDataGrid.SelectedColumn IsNot Nothing Then
			Dim DataColumnRow As TorbeRel.VallaDor.FENSALIX_DataView_ColumnRow
			DataColumnRow = WinDataGrid.DataView.Columns.FindByDataViewColumnName(WinDataGrid.SelectedColumn.ColumnName)
			' If no column row matches, nothing is flagged, but the view change below still runs.
			If DataColumnRow IsNot Nothing Then
				DataColumnRow.IsGroupingColumn = True
			End If
			WinDataGrid.DataViewHasChanged(True, True, False, FENSALIXWinDataGrid.KeepRowSelected.None)
		End If
	End Sub
End Class
Public Class FENSALIXGridRemoveAllColumnGroupingsCommand
	Inherits CCCbaseWinDataGridCommand

	Public Sub New()
		SetProperties("Remove All Column Groupings", Nothing, Nothing)
	End Sub
	Public Overrides Function GetIsVisible() As Boolean
		Dim Disable As Boolean = False
		If WinDataGrid IsNot Nothing AndAlso WinDataGrid.DataView IsNot Nothing Then
			Disable = Not WinDataGrid.DataView.Columns.AreThereCurrentGroupingColumns(False)
		Else
			Disable = True
		End If
		Return MyBase.GetIsVisible() AndAlso Disable = False
	End Function
	Protected Overrides Sub ExecuteCore(ByVal ctl As Control)
		' Every column row is cleared, not just those currently grouping, which matches the
		' all-or-nothing visibility test above.
		For Each ColRow As TorbeRel.VallaDor.FENSALIX_DataView_ColumnRow In WinDataGrid.DataView.Columns
			ColRow.IsGroupingColumn = False
		Next
		WinDataGrid.DataViewHasChanged(True, True, False, FENSALIXWinDataGrid.KeepRowSelected.None)
	End Sub
End Class
Public Class FENSALIXExpandAllGroupsCommand
	Inherits CCCbaseWinDataGridCommand

	Public Sub New()
		SetProperties("Expand All Groups", Nothing, Nothing)
	End Sub
	Protected Overrides Sub ExecuteCore(ByVal ctl As Control)
		If WinDataGrid IsNot Nothing Then
			If Me.ShouldCollapse = True Then
				WinDataGrid.CollapseAllGroups()
			Else
				WinDataGrid.ExpandAllGroups()
			End If
		End If
	End Sub

	Public Overrides Function GetIsVisible() As Boolean
		Dim Disable As Boolean = False
		' Report views, those whose main row has a ReportID, always show expand and collapse.
		' Other views show them only when some column is currently grouping.
		If Grid IsNot Nothing AndAlso WinDataGrid.DataView IsNot Nothing Then
			If WinDataGrid.DataView.GetMainDataViewRow.ReportID.HasValue Then
				Disable = False
			Else
				Disable = Not WinDataGrid.DataView.Columns.AreThereCurrentGroupingColumns(False)
			End If
		Else
			Disable = True
		End If
		Return MyBase.GetIsVisible AndAlso Not Disable
	End Function

	''' <summary>
	''' False here and True in the collapse subclass, which decides whether ExecuteCore collapses or
	''' expands all groups.
	''' </summary>
	Protected Overridable Function ShouldCollapse() As Boolean
		Return False
	End Function
End Class
Public Class FENSALIXCollapseAllGroupsCommand
	Inherits FENSALIXExpandAllGroupsCommand

	Public Sub New()
		SetProperties("Collapse All Groups", Nothing, Nothing)
	End Sub

	Protected Overrides Function ShouldCollapse() As Boolean
		Return True
	End Function
End Class
