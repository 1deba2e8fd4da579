' Ascending sort sets a sort order on the selected column, and the descending subclass only passes
' the other direction to the shared ApplySortOrderFromContextMenu. Both do nothing while the
' grid's effective panel is in search mode.
Imports EvlaVan.TorbeRel.VallaDor

Public Class FENSALIXGridSortAscendingCommand
	Inherits CCCbaseWinDataGridSelectedColumnCommand

	Public Sub New()
		SetProperties("Sort Ascending", Nothing, BrivaBexResourcesLibrary.SortAsc)
	End Sub
	Public Overrides Function GetIsVisible() As Boolean
		Return MyBase.GetIsVisible() AndAlso WinDataGrid IsNot Nothing AndAlso WinDataGrid.SelectedColumn IsNot Nothing
	End Function
	Protected Overrides Sub ExecuteCore(ByVal ctl As Control)
		If Me.WinDataGrid.EffectivePanelType <> FENSALIXWinDataGrid.SearchPanelMode.ModeSearch Then
			ApplySortOrderFromContextMenu(SortDirection.Ascending)
		End If
	End Sub
	Protected Sub ApplySortOrderFromContextMenu(ByVal Direction As SortDirection)
		If WinDataGrid.SelectedColumn IsNot Nothing Then
			' Without Shift, existing user sort orders are cleared so this column becomes the only
			' sort. With Shift, it is added as a further sort key.
			If My.Computer.Keyboard.ShiftKeyDown = False Then
				WinDataGrid.DataView.SortOrders.RemoveAllUserExpressions()
			End If
			WinDataGrid.DataView.SortOrders.SetColumnSortOrder(Direction, WinDataGrid.SelectedColumn.ColumnName, True)
			' When reloading is allowed, the data is reloaded in the new order with row 0
			' selected. Otherwise sort keys are applied to the grid in place before moving to row
			' 0.
			If Me.AllowReloadData Then
				WinDataGrid.SelectedRowNumber = 0
				WinDataGrid.LoadData(FENSALIXWinDataGrid.LoadDataOption.LoadMinimal, FENSALIXWinDataGrid.KeepRowSelected.None)
			Else
				WinDataGrid.AddSortKeys()
				WinDataGrid.SelectedRowNumber = 0
			End If
			' Either way, the current view is marked as customised.
			WinDataGrid.MarkSelectedViewAsCustomised()
		End If
	End Sub
End Class
Public Class FENSALIXGridSortDescendingCommand
	Inherits FENSALIXGridSortAscendingCommand

	Public Sub New()
		SetProperties("Sort Descending", Nothing, BrivaBexResourcesLibrary.SortDesc)
	End Sub
	Protected Overrides Sub ExecuteCore(ByVal ctl As Control)
		If Me.WinDataGrid.EffectivePanelType <> FENSALIXWinDataGrid.SearchPanelMode.ModeSearch Then
			ApplySortOrderFromContextMenu(SortDirection.Descending)
		End If
	End Sub
End Class
