' Three grid commands on CCCbaseGridCommand, each shadowing Grid with a DirectCast to
' FENSALIXWinDataGrid, which throws if the base grid is of another type. Collapse and expand call
' CollapseRecords and ExpandRecords on the inner DataGrid, which the menu builder adds only for
' grids with self-reference columns. Restore system view applies the grid's system view. It is
' enabled only while the view picker allows selecting views, and it is hidden for report grids.
Imports EvlaVan.TorbeRel.VallaDor

Public Class FENSALIXGridSelfRefCollapseCommand
	Inherits CCCbaseGridCommand

	Public Sub New()
		SetProperties("Collapse Tree", Nothing, BrivaBexResourcesLibrary.CollapseAll)
	End Sub
	Protected Shadows ReadOnly Property Grid() As FENSALIXWinDataGrid
		Get
			Return DirectCast(MyBase.Grid, FENSALIXWinDataGrid)
		End Get
	End Property
	Protected Overrides Sub ExecuteCore(ByVal ctl As Control)
		' Does nothing when there is no grid or no inner DataGrid.
		If Me.Grid IsNot Nothing AndAlso Me.Grid.DataGrid IsNot Nothing Then
			Me.Grid.DataGrid.CollapseRecords()
		End If
	End Sub
End Class

Public Class FENSALIXGridSelfRefExpandCommand
	Inherits CCCbaseGridCommand

	Public Sub New()
		SetProperties("Expand Tree", Nothing, BrivaBexResourcesLibrary.ExpandAll)
	End Sub
	Protected Shadows ReadOnly Property Grid() As FENSALIXWinDataGrid
		Get
			Return DirectCast(MyBase.Grid, FENSALIXWinDataGrid)
		End Get
	End Property
	Protected Overrides Sub ExecuteCore(ByVal ctl As Control)
		If Me.Grid IsNot Nothing AndAlso Me.Grid.DataGrid IsNot Nothing Then
			Me.Grid.DataGrid.ExpandRecords()
		End If
	End Sub
End Class

Public Class FENSALIXGridRestoreSystemViewCommand
	Inherits CCCbaseGridCommand

	Public Sub New()
		SetProperties("Restore System View", Nothing, Nothing)
	End Sub
	Protected Shadows ReadOnly Property Grid() As FENSALIXWinDataGrid
		Get
			Return DirectCast(MyBase.Grid, FENSALIXWinDataGrid)
		End Get
	End Property
	Protected Overrides Sub ExecuteCore(ByVal ctl As Control)
		Grid.ApplySystemView()
	End Sub


	Protected Overrides Function GetShouldDisableCommandInSearchMode() As Boolean
		Return False
	End Function
	Public Overrides Function GetIsEnabled() As Boolean
		' The base enabled state must also hold; the view picker can only narrow it further.
		Dim bEnableViewSelector As Boolean = Grid.DataViewPickerControl.SelectingViewsIsEnabled
		Return MyBase.GetIsEnabled AndAlso bEnableViewSelector
	End Function
	Public Overrides Function GetIsVisible() As Boolean
		Return MyBase.GetIsVisible AndAlso Grid.IsReport = False
	End Function


End Class
