''' <summary>
''' Find (Ctrl+F) and Search (F3) toggle the grid's search panel. Executing while the panel is
''' already in the command's own mode closes it, provided the user may show or hide the panel;
''' otherwise the command switches the panel to its mode. Checked mirrors the current panel mode,
''' and Search also focuses the panel and appears only when filtering is allowed.
''' </summary>
Public Class FENSALIXGridFindCommand
	Inherits CCCbaseWinDataGridCommand
	Implements ICCCCommandChecked
	Public Sub New()
		SetProperties("Find", Nothing, BrivaBexResourcesLibrary.Find, Keys.Control Or Keys.F)
	End Sub
	Protected Overrides Sub ExecuteCore(ByVal ctl As Control)
		If Me.WinDataGrid IsNot Nothing Then
			' If the user may not hide the panel, running Find again just re-sets the same mode.
			If WinDataGrid.SearchPanelType = FENSALIXWinDataGrid.SearchPanelMode.ModeFind AndAlso WinDataGrid.AllowUserToShowOrHideFindPanel Then
				WinDataGrid.CloseSearchPanel()
			Else
				WinDataGrid.SearchPanelType = FENSALIXWinDataGrid.SearchPanelMode.ModeFind
			End If
		End If
	End Sub
	''' <summary>
	''' Checked is computed from SearchPanelType, so the setter deliberately ignores the value.
	''' </summary>
	Public Property Checked() As Boolean Implements ICCCCommandChecked.Checked
		Get
			Return WinDataGrid.SearchPanelType = FENSALIXWinDataGrid.SearchPanelMode.ModeFind
		End Get
		Set(ByVal value As Boolean)
			'Do nothing
		End Set
	End Property
	Protected Overrides Function GetShouldDisableCommandInSearchMode() As Boolean
		Return False
	End Function
	Public Overrides Function GetIsVisible() As Boolean
		Return MyBase.GetIsVisible() AndAlso WinDataGrid IsNot Nothing AndAlso WinDataGrid.AllowFindPanel
	End Function
End Class
Public Class FENSALIXGridSearchCommand
	Inherits CCCbaseWinDataGridCommand
	Implements ICCCCommandChecked
	Public Sub New()
		SetProperties("Search", Nothing, BrivaBexResourcesLibrary.Search, Keys.F3)
	End Sub
	Protected Overrides Sub ExecuteCore(ByVal ctl As Control)
		If Me.WinDataGrid IsNot Nothing Then
			If WinDataGrid.SearchPanelType = FENSALIXWinDataGrid.SearchPanelMode.ModeSearch AndAlso WinDataGrid.AllowUserToShowOrHideFindPanel Then
				WinDataGrid.CloseSearchPanel()
			Else
				WinDataGrid.SearchPanelType = FENSALIXWinDataGrid.SearchPanelMode.ModeSearch
				' Focus moves only after the mode is switched, so typing goes straight into the
				' search panel.
				WinDataGrid.SetFocusToSearchPanel()
			End If
		End If
	End Sub
	Public Property Checked() As Boolean Implements ICCCCommandChecked.Checked
		Get
			Return WinDataGrid.SearchPanelType = FENSALIXWinDataGrid.SearchPanelMode.ModeSearch
		End Get
		Set(ByVal value As Boolean)
			'Do nothing
		End Set
	End Property
	Protected Overrides Function GetShouldDisableCommandInSearchMode() As Boolean
		Return False
	End Function
	Public Overrides Function GetIsVisible() As Boolean
		' Search also needs ViewSettingsCommand.AllowFiltering, which this line reads without a
		' null check.
		Return MyBase.GetIsVisible() AndAlso WinDataGrid IsNot Nothing AndAlso WinDataGrid.AllowSearchPanel AndAlso WinDataGrid.ViewSettingsCommand.AllowFiltering
	End Function
End Class
