Imports System.ComponentModel

Public Class FENSALIXBulkUpdateActionConfigurationPanel
	Inherits CCCbaseActionConfigurationPanel(Of TorbeRel.VallaDor.CCCBulkUpdateActionData)


	Public Overrides Sub Initialise(TaskStepRow As VallaDor.FENSALIX_Task_ConfiguredTask_StepRow)
		MyBase.Initialise(TaskStepRow)

		'if the link CBO is hidden and inactive then it shoud not be saved
		pnlLink.Visible = False
		cboLink.Enabled = False

		' Only LoadLinkDataSource shows and enables the link, so trigger and
		' schedule-then-trigger tasks never require one.
		Select Case TaskType
			Case TorbeRel.VallaDor.TaskTriggerType.Manual
				'if the task is set as a manual launch Task,
				'and there's a Trigger Data Source set for the task
				If ConfiguredTaskRow.TriggerDataSourceID.HasValue Then
					'get the bulk update and see if it has a Data Source set
					If Me.SelectedBulkUpdate IsNot Nothing AndAlso Me.SelectedBulkUpdate.DataSourceID.HasValue Then
						Me.LoadLinkDataSource()
					End If
				End If
			Case TorbeRel.VallaDor.TaskTriggerType.DataSource, TorbeRel.VallaDor.TaskTriggerType.Scheduled
				'if the task is a trigger or "schedule then trigger" Task,
				'do nothing
			Case Else
				' Other task types need only a bulk update data source, not a trigger data
				' source.
				If Me.SelectedBulkUpdate IsNot Nothing AndAlso Me.SelectedBulkUpdate.DataSourceID.HasValue Then
					Me.LoadLinkDataSource()
				End If
		End Select

		chkIgnoreValidation.Checked = Me.ActionData.IgnoreValidation
		chkUseDatabaseDirectUpdate.Checked = Me.ActionData.UseDatabaseDirectUpdate
		' Always hidden, yet its value is still loaded and copied back, so an existing setting
		' is kept unchanged.
		Me.chkUseDatabaseDirectUpdate.Visible = False

		' This runs last, so it overrides the enabling done by LoadLinkDataSource, and a
		' disabled combo makes ValidatePanel skip both link checks.
		If Me.IsPanelReadonly Then
			Me.cboLink.ReadOnly = True
			Me.cboLink.Enabled = False
			Me.chkIgnoreValidation.Enabled = False
			Me.chkUseDatabaseDirectUpdate.Enabled = False
		End If
	End Sub

	Public Overrides Function ValidatePanel() As TorbeRel.VallaDor.FENSALIXBrokenRulesList
		Dim BrokenRules As TorbeRel.VallaDor.FENSALIXBrokenRulesList = MyBase.ValidatePanel()

		If cboLink.Enabled Then
			If cboLink.SelectedValue Is Nothing Then
				BrokenRules.Add("Link cannot be left blank.")
			End If
		End If

		'if the link is enabled and it's valid and then
		'check that the Bulk Update DatasourceID = the Task's DataSource, or there was a valid link
		If cboLink.Enabled AndAlso BrokenRules.IsAllValid Then
			' A stored link is only needed when the bulk update's data source differs from the
			' task's trigger data source.
			If Not ConfiguredTaskRow.TriggerDataSourceID.Equals(SelectedBulkUpdate.DataSourceID.GetValueOrDefault) Then
				' Checks the row value written by cboLink_ValueChanged, not the combo itself.
				If Not ConfiguredTaskStepRow.TriggerDataSourceLinkID.HasValue Then
					BrokenRules.Add("The selected Bulk Update cannot be linked to the task.")
				End If
			End If
		End If

		Return BrokenRules
	End Function

	Protected Overrides Sub CopyValuesFromControlsIntoActionData()
		ActionData.IgnoreValidation = chkIgnoreValidation.Checked
		ActionData.UseDatabaseDirectUpdate = chkUseDatabaseDirectUpdate.Checked
	End Sub

	<Browsable(False)>
	Public ReadOnly Property SelectedBulkUpdate As TorbeRel.VallaDor.FENSALIX_ActionWithFilterRow
		Get
			'in CCMS the action may not be defined or may have been deleted
			If Me.ConfiguredTaskStepRow.ActionID Is Nothing Then Return Nothing

			'find the row with this ID
			Dim ActionWithFilter As TorbeRel.VallaDor.FENSALIX_ActionWithFilterDataTable = TorbeRel.VallaDor.FENSALIXObjectFactory.CreateObject(Of TorbeRel.VallaDor.FENSALIX_ActionWithFilterDataTable)()
			' Each read creates a new table and searches again; keep the row in a local when
			' it is needed twice.
			Return TryCast(ActionWithFilter.TableAdapter.FindDataRowForSinglePrimaryKey(ActionWithFilter, Me.ConfiguredTaskStepRow.ActionID), TorbeRel.VallaDor.FENSALIX_ActionWithFilterRow)
		End Get
	End Property

	Private Sub cboLink_ValueChanged(sender As Object, e As EventArgs) Handles cboLink.ValueChanged
		OnActionDataChanged()

		' Clearing on a blank selection or missing lookup stops the row keeping a stale link
		' ID.
		If VallaDor.FENSALIXBlankLibrary.IsBlank(cboLink.SelectedValue) OrElse cboLink.Lookup Is Nothing OrElse cboLink.Lookup.DataTable Is Nothing Then
			'set to null
			Me.ConfiguredTaskStepRow.TriggerDataSourceLinkID = Nothing
		Else
			'set to nullable of value
			Me.ConfiguredTaskStepRow.TriggerDataSourceLinkID = CType(cboLink.SelectedValue, Guid)
		End If
	End Sub

	Private Sub LoadLinkDataSource()
		Dim BulkUpdate As TorbeRel.VallaDor.FENSALIX_ActionWithFilterRow = Me.SelectedBulkUpdate
		Me.lblMessage.Text = ""

		'if the bulk update is not set then exit
		If BulkUpdate Is Nothing Then Return

		'Return filtered data source links
		Dim DataSourceLink As TorbeRel.VallaDor.FENSALIX_vDataSourceLinkDataTable = TorbeRel.VallaDor.FENSALIX_vDataSourceLinkDataTable.GetDataSourceLinks_MatchingLinks(
			BulkUpdate.DataSourceID.GetValueOrDefault,
			Me.ConfiguredTaskRow.TriggerDataSourceID
			)
		Dim DataView As TorbeRel.VallaDor.FENSALIXDataViewDataSet = TorbeRel.VallaDor.FENSALIXDataViewDataSet.CreateDataView(DataSourceLink)
		DataView.Columns.EnsureColumnsAreSelected(True, False, DataSourceLink.DescriptionColumn)
		DataView.Columns.AddAllColumns()

		'create lookup
		Dim Lookup As New TorbeRel.VallaDor.FENSALIXLookup(DataSourceLink, DataView, DataSourceLink.DataSourceLinkIDColumn)
		cboLink.Lookup = Lookup

		'make the label bold
		If Not lblLink.Font.Bold Then
			lblLink.Font = New Drawing.Font(Me.Font, FontStyle.Bold)
		End If

		'set selecedvalue=FK if available
		Dim FK As Guid? = Me.ConfiguredTaskStepRow.TriggerDataSourceLinkID
		If FK.HasValue Then
			cboLink.SelectedValue = FK.Value
		End If

		cboLink.EnsureDropDownListIsLoaded(False)

		'reset FK if it no longer exists
		If DataSourceLink.FindByDataSourceLinkID(FK.GetValueOrDefault) Is Nothing Then

			' Exactly one candidate is picked automatically; with none or several the user
			' must choose.
			If DataSourceLink.Rows.Count = 1 Then
				'if 1 row then default to that
				cboLink.SelectedValue = DataSourceLink(0).DataSourceLinkID
			Else
				'if the bulk update uses the same task datasource then select custom
				If BulkUpdate.DataSourceID.GetValueOrDefault = Me.ConfiguredTaskRow.TriggerDataSourceID Then
					' Both sides use the same data source, so the custom entry fits and
					' ValidatePanel accepts it.
					cboLink.SelectedValue = TorbeRel.VallaDor.FENSALIXDataViewDataSet.uidCUSTOM
				Else
					' Left blank so ValidatePanel reports it until the user picks a link.
					cboLink.SelectedValue = Nothing
				End If

			End If
		End If

		If DataSourceLink.Rows.Count = 0 Then
			Me.lblMessage.Text = "There are no links available between the task data source and the selected Bulk Update's data source"
		Else
			Me.lblMessage.Text = ""
		End If

		' Enabling comes last and is what makes ValidatePanel demand a link, even when the
		' list is empty.
		pnlLink.Visible = True
		cboLink.Enabled = True
	End Sub
End Class
