' Filters the grid on the current screen to the items of the list selected in this command's grid.
' Any user filter expressions are replaced by one "exists" condition on the list ID, and that
' condition stays editable. Subclasses can change the filter row and the confirmation text through
' the two overridable functions.
Imports EvlaVan.TorbeRel.VallaDor
Public Class CCCShowListCommand
	Inherits BrivaBex.CCCbaseGridCommand
	Public Sub New()
		SetProperties("Show List", "Show the items in the selected list (i.e. Filter the grid to show those records)", BrivaBexResourcesLibrary.FilterBySelection, New Keys() {Keys.S Or Keys.Control Or Keys.Alt})
	End Sub

	Public Overrides Function GetIsEnabled() As Boolean
		Dim bReturn As Boolean = MyBase.GetIsEnabled
		If Me.IsVisible Then
			' The command is enabled only when exactly one record is selected and a selected row
			' is present.
			bReturn = bReturn And Me.Grid IsNot Nothing AndAlso Me.Grid.IsSingleRecordSelected AndAlso Not Me.Grid.AreMultipleRecordsSelected AndAlso Me.Grid.SelectedRow IsNot Nothing
		Else
			bReturn = False
		End If
		Return bReturn

	End Function

	Protected Overrides Sub ExecuteCore(ByVal ctl As System.Windows.Forms.Control)
		Dim context As ICCCApplicationContext = CCCApplicationContext.GetCurrentContext
		' With no current context, the command does nothing and shows no message.
		If context IsNot Nothing Then
			Dim List As CCC_ListRow = TryCast(Me.Grid.SelectedRow, CCC_ListRow)
			If List Is Nothing Then
				CCCMessagePresentation.ShowMessage("Please select a list first.", "No List Selected", ctl.FindForm(), ctl, MessageIconType.ErrorMessage)
				Return
			End If
			Dim ListID As Guid = List.ListID.Value
			If ListID = Nothing Then
				Return
			End If

			If context.IsGrid Then
				Dim view As TorbeRel.VallaDor.FENSALIXDataViewDataSet = context.GetFilter()
				' Clearing the user expressions first leaves this list filter as the only user
				' condition.
				view.Filters.RemoveAllUserExpressions(False)
				Dim FilterRow As CCC_DataView_FilterExpressionRow = Me.GetFilterRow(view, ListID)
				FilterRow.IsUserEditable = True
				context.ApplyFilter()
				CCCMessagePresentation.ShowMessage(Me.GetCommandExecutedMessage(List.ListName, context.ContextDescription), Me.CommandName, ctl.FindForm(), ctl, MessageIconType.InfoMessage)
			Else
				CCCMessagePresentation.ShowMessage("The current screen does not support 'Lists Feature'", "Lists Feature Not Supported", ctl.FindForm(), ctl, MessageIconType.WarningMessage, MessageType.PersistantMessage)
			End If
		End If

	End Sub

	''' <summary>
	''' Adds one filter row that matches records existing in the given list.
	''' </summary>
	Protected Overridable Function GetFilterRow(ByVal view As TorbeRel.VallaDor.FENSALIXDataViewDataSet, ByVal ListID As Guid) As CCC_DataView_FilterExpressionRow
		Return view.Filters.AddRow(ListID, FilterOperator.OperatorExists)
	End Function

	Protected Overridable Function GetCommandExecutedMessage(ByVal ListName As String, ByVal ContextDescription As String) As String
		Return String.Format("Items in the List '{0}' are now shown in the '{1}' screen.", ListName, ContextDescription)
	End Function

End Class
