' Context-menu filter commands for the grid. Filter by selection adds an equals row built from the
' selected cell, and the excluding variant only swaps the operator to not-equals. Filter-for takes
' text that the menu textbox stores in Value and passes it to the filter table's right-click
' helper. Remove filter clears the user expressions. Each command then calls DataViewHasChanged so
' the grid reapplies its view. For report grids with a boolean report column, the cell value or
' typed text is first mapped through the SQL writer's boolean-string lookup.
Imports EvlaVan.TorbeRel.VallaDor

Public Class FENSALIXGridFilterBySelectionCommand
	Inherits CCCbaseWinDataGridSelectedColumnCommand

	Public Sub New()
		SetProperties("Filter by Selection", Nothing, BrivaBexResourcesLibrary.FilterBySelection)
	End Sub
	''' <summary>
	''' Returning False keeps this command available while the grid is in search mode.
	''' </summary>
	Protected Overrides Function GetShouldDisableCommandInSearchMode() As Boolean
		Return False
	End Function
	''' <summary>
	''' Hidden unless there is a grid with both a selected row and a selected column, so the value
	''' that ExecuteCore reads always has a cell to come from.
	''' </summary>
	Public Overrides Function GetIsVisible() As Boolean
		Return MyBase.GetIsVisible() AndAlso Grid IsNot Nothing AndAlso Grid.SelectedRow IsNot Nothing AndAlso Grid.SelectedColumn IsNot Nothing
	End Function
	''' <summary>
	''' Overridable so that a subclass can reuse ExecuteCore unchanged and only choose a different
	''' comparison, as the excluding command does with not-equals.
	''' </summary>
	Protected Overridable ReadOnly Property FilterOperator() As FilterOperator
		Get
			Return FilterOperator.OperatorEquals
		End Get
	End Property
	Protected Overrides Sub ExecuteCore(ByVal ctl As Control)
		' The row and column are checked again here because selection can change between the
		' visibility check and execution.
		If WinDataGrid.SelectedRow IsNot Nothing AndAlso WinDataGrid.SelectedColumn IsNot Nothing Then
			Dim value As Object = Me.GetFormatedFilterValue
			Dim Filters As FENSALIX_DataView_FilterExpressionDataTable = WinDataGrid.DataView.Filters
			Filters.AddBracketsForRightClickFilter()
			' The table's AutoBlankFilters setting is saved and forced to True only for this
			' AddRow. The Finally block restores the saved value even if AddRow throws, so the
			' setting never leaks out of this command.
			Dim AutoBlank As Boolean = Filters.AutoBlankFilters
			Try
				Filters.AutoBlankFilters = True
				Filters.AddRow(LogicAndOr.And, WinDataGrid.SelectedColumn, Me.FilterOperator, value, True)
			Finally
				Filters.AutoBlankFilters = AutoBlank
			End Try
			' ExactRow keeps the user on the row they filtered from once the view is reapplied.
			WinDataGrid.DataViewHasChanged(True, True, False, FENSALIXWinDataGrid.KeepRowSelected.ExactRow)
		End If
	End Sub
	''' <summary>
	''' Date columns filter on the formatted display value rather than the raw cell. Other columns
	''' use the raw cell value, except a non-blank value in a report whose matching available column
	''' is a boolean report column. That value is converted by FindBooleanStringValueAsBoolean using
	''' the column's TextFieldFormat.
	''' </summary>
	Protected Overridable Function GetFormatedFilterValue() As Object
		Dim cnrmCol As FENSALIXDataColumn = TryCast(WinDataGrid.SelectedColumn, FENSALIXDataColumn)
		If cnrmCol IsNot Nothing AndAlso (cnrmCol.DataType Is GetType(Date) OrElse cnrmCol.DataType Is GetType(DateTime)) Then
			Return FENSALIXFieldLibrary.FormatValue(WinDataGrid.SelectedRow, WinDataGrid.SelectedColumn, Nothing)
		Else
			Dim IsReport As Boolean = WinDataGrid IsNot Nothing AndAlso WinDataGrid.IsReport
			Dim value As Object = WinDataGrid.SelectedRow(WinDataGrid.SelectedColumn)
			If Not FENSALIXBlankLibrary.IsBlank(value) Then
				If IsReport Then
					Dim DataSet As FENSALIXDataViewDataSet = WinDataGrid.DataView
					If DataSet IsNot Nothing Then
						' Report columns are matched by the column caption, not by its column
						' name.
						Dim AC As ICCCAvailableColumn = DataSet.FindAvailableColumnInfo(WinDataGrid.SelectedColumn.Caption)
						' Len guards against a null CodeDataType before ToLower, and the
						' comparison ignores case.
						If AC IsNot Nothing AndAlso AC.IsReportColumn AndAlso Len(AC.CodeDataType) > 0 AndAlso AC.CodeDataType.ToLower = "system.boolean" Then
							Dim SQLWriter As DataAccess.CCCSQLLanguageWriter = FENSALIXObjectFactory.CreateObject(Of DataAccess.CCCSQLLanguageWriter)(Me)
							Return SQLWriter.FindBooleanStringValueAsBoolean(AC.TextFieldFormat, CStr(value))
						End If
					End If
				End If
			End If
			' Blank values, non-report grids and non-boolean report columns all fall through to
			' here with the raw cell value.
			Return value
		End If
	End Function
End Class
Public Class FENSALIXGridFilterExcludingSelectionCommand
	Inherits FENSALIXGridFilterBySelectionCommand
	Public Sub New()
		MyBase.New()
		' Runs after the base constructor, so this caption and icon replace the ones the base set.
		SetProperties("Filter Excluding Selection", Nothing, BrivaBexResourcesLibrary.FilterExcludeSelection)
	End Sub
	Protected Overrides ReadOnly Property FilterOperator() As FilterOperator
		Get
			Return FilterOperator.OperatorNotEquals
		End Get
	End Property
End Class
''' <summary>
''' Filter-for command, added by the menu builder as a textbox item. Value receives the typed text,
''' and ExecuteCore turns it into a filter on the selected column.
''' </summary>
Public Class FENSALIXGridFilterForCommand
	Inherits CCCbaseWinDataGridSelectedColumnCommand
	Implements ICCCCommandWithValue

	Public Sub New()
		SetProperties("Enter filter text here and press enter", Nothing, Nothing)
	End Sub
	Protected Overrides Function GetShouldDisableCommandInSearchMode() As Boolean
		Return False
	End Function
	Public Overrides Function GetIsVisible() As Boolean
		Return MyBase.GetIsVisible() AndAlso Grid IsNot Nothing AndAlso Grid.SelectedRow IsNot Nothing AndAlso Grid.SelectedColumn IsNot Nothing
	End Function
	Private m_value As Object
	Public Property Value() As Object Implements ICCCCommandWithValue.Value
		Get
			Return m_value
		End Get
		Set(ByVal value As Object)
			m_value = value
		End Set
	End Property
	Protected Overrides Sub ExecuteCore(ByVal ctl As Control)
		If WinDataGrid.SelectedColumn IsNot Nothing Then
			Try
				Dim ColumnName As String = Nothing
				If WinDataGrid.SelectedColumn IsNot Nothing Then
					ColumnName = WinDataGrid.SelectedColumn.ColumnName
				End If
				' Value is converted to a string whatever its type. Empty text skips the boolean
				' mapping below and is passed on unchanged.
				Dim filterString As String = FENSALIXDataTypeConverter.Convert(Of String)(Me.Value)
				Dim IsReport As Boolean = WinDataGrid IsNot Nothing AndAlso WinDataGrid.IsReport
				If Len(filterString) > 0 Then
					If IsReport Then
						Dim DataSet As FENSALIXDataViewDataSet = WinDataGrid.DataView
						If DataSet IsNot Nothing Then
							Dim DisplayName As String = Nothing
							If WinDataGrid.SelectedColumn IsNot Nothing Then
								DisplayName = WinDataGrid.SelectedColumn.Caption
							End If
							If Len(DisplayName) > 0 Then
								Dim AC As ICCCAvailableColumn = DataSet.FindAvailableColumnInfo(DisplayName)
								If AC IsNot Nothing AndAlso AC.IsReportColumn AndAlso Len(AC.CodeDataType) > 0 AndAlso AC.CodeDataType.ToLower = "system.boolean" Then
									Dim SQLWriter As DataAccess.CCCSQLLanguageWriter = FENSALIXObjectFactory.CreateObject(Of DataAccess.CCCSQLLanguageWriter)(Me)
									' b is Boolean?, and If treats Nothing as False. Text the
									' lookup cannot recognise therefore becomes the filter string
									' "False", and only a recognised true value gives "True".
									Dim b As Boolean? = SQLWriter.FindBooleanStringValueAsBoolean(AC.TextFieldFormat, CStr(Me.Value))
									If b Then
										filterString = "True"
									Else
										filterString = "False"
									End If
								End If
							End If
						End If
					End If
				End If
				' Whether Shift is held at execute time is read here and passed to the filter
				' table's helper.
				WinDataGrid.DataView.Filters.AddFilterExpressionForGridRightClickFilter(ColumnName, filterString, My.Computer.Keyboard.ShiftKeyDown)
				' Unlike filter by selection, no row is kept selected after the view changes.
				WinDataGrid.DataViewHasChanged(True, True, False, FENSALIXWinDataGrid.KeepRowSelected.None)
			Catch ex As FENSALIXDataValidationException
				FENSALIXMessagePresentation.ShowValidationMessage(ex.Rules, "Filter", Me.FindForm, Nothing)
			Catch ex As Exception
				If FENSALIXEnvironmentLibrary.ShouldOptimiseForDebugging() Then
					Throw
				Else
					FENSALIXMessagePresentation.ShowExceptionMessage(ex, Me.FindForm, Nothing)
				End If
			End Try
		End If
	End Sub
End Class
Public Class FENSALIXGridRemoveFilterCommand
	Inherits CCCbaseWinDataGridCommand

	Public Sub New()
		SetProperties("Remove Filter", Nothing, BrivaBexResourcesLibrary.FilterRemove, Keys.Control Or Keys.R)
	End Sub
	Protected Overrides Function GetShouldDisableCommandInSearchMode() As Boolean
		Return False
	End Function
	''' <summary>
	''' Shown only when the grid's data view has a user filter. A missing grid or data view also
	''' hides the command.
	''' </summary>
	Public Overrides Function GetIsVisible() As Boolean
		Dim Disable As Boolean = False
		If Grid IsNot Nothing AndAlso Grid.DataView IsNot Nothing Then
			Disable = Not Grid.DataView.Filters.HasUserFilter
		Else
			Disable = True
		End If
		Return MyBase.GetIsVisible() AndAlso Not Disable
	End Function
	Protected Overrides Sub ExecuteCore(ByVal ctl As Control)
		' This re-checks for a user filter before clearing, so running the command on an
		' unfiltered view does nothing, not even a view refresh.
		If WinDataGrid.DataView IsNot Nothing AndAlso WinDataGrid.DataView.HasUserFilter Then
			WinDataGrid.DataView.Filters.RemoveAllUserExpressions(False)
			WinDataGrid.DataViewHasChanged(True, True, False, FENSALIXWinDataGrid.KeepRowSelected.None)
		End If
	End Sub
End Class
