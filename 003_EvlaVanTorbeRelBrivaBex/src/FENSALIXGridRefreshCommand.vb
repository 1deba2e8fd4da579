' Drops the cached data for the grid's table and reloads the grid with the minimal load option,
' keeping the same row selected. Bound to F5, and shown only when the command allows reloading
' data.
Imports EvlaVan.TorbeRel.VallaDor

Public Class FENSALIXGridRefreshCommand
	Inherits CCCbaseWinDataGridCommand

	Public Sub New()
		SetProperties("Refresh", "Reload up-to-date data from the database into the grid", BrivaBexResourcesLibrary.Refresh, Keys.F5)
	End Sub
	Protected Overrides Sub ExecuteCore(ByVal ctl As Control)
		FENSALIXDataCache.InvalidateCacheForDataSource(Me.Table, False)
		WinDataGrid.LoadData(FENSALIXWinDataGrid.LoadDataOption.LoadMinimal, FENSALIXWinDataGrid.KeepRowSelected.ExactRow)
	End Sub
	Public Overrides Function GetIsVisible() As Boolean
		Return MyBase.GetIsVisible AndAlso Me.AllowReloadData
	End Function
End Class
