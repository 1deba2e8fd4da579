' Edits a script action step and, where the task's trigger data source can be linked to the
' script's data source, lets the user choose that link in cboLink. Initialise hides and disables
' the link controls, then calls LoadLinkDataSource only when the trigger type and selected script
' allow a link. LoadLinkDataSource fills the combo and enables it again. cboLink_ValueChanged
' writes the chosen link ID back to the step row. ValidatePanel checks that row and the combo
' together, so the combo's Enabled state also marks whether a link is required.
Imports EvlaVan.TorbeRel.VallaDor
Public Class FENSALIXScriptActionConfigurationPanel

    Public Overloads Overrides Sub Initialise(ByVal TaskStepRow As VallaDor.FENSALIX_Task_ConfiguredTask_StepRow)
        MyBase.Initialise(TaskStepRow)

        lblMessage.Text = ""
        pnlLink.Visible = False
        cboLink.Enabled = False

        ' Manual and scheduled tasks have no trigger data source to link to, so the panel stays
        ' hidden for them. Data source tasks also need a trigger data source before a link is offered.
        Select Case TaskType
            Case TaskTriggerType.DataSource
                If ConfiguredTaskRow.TriggerDataSourceID.HasValue Then
                    If SelectedScript IsNot Nothing AndAlso SelectedScript.DataSourceID.HasValue Then
                        LoadLinkDataSource()
                    End If
                End If
            Case TaskTriggerType.Manual, TaskTriggerType.Scheduled
            Case Else
                ' Any other trigger type offers a link whenever the script has a data source,
                ' without requiring a trigger data source.
                If SelectedScript IsNot Nothing AndAlso SelectedScript.DataSourceID.HasValue Then LoadLinkDataSource()
        End Select

        ' This must come after the loading above, because LoadLinkDataSource enables cboLink
        ' again.
        If IsPanelReadonly Then
            cboLink.ReadOnly = True
            cboLink.Enabled = False
        End If
    End Sub

    Public Overloads Overrides Function ValidatePanel() As VallaDor.FENSALIXBrokenRulesList
        Dim BrokenRules As FENSALIXBrokenRulesList = MyBase.ValidatePanel()

        If cboLink.Enabled AndAlso cboLink.SelectedValue Is Nothing Then BrokenRules.Add("Link cannot be left blank.")

        ' This runs only when no rule is broken yet, so a blank link is reported just once. A
        ' stored link ID is needed only when the task's trigger data source differs from the
        ' script's data source. When the two match, the step may have no link.
        If cboLink.Enabled AndAlso BrokenRules.IsAllValid Then
            If Not ConfiguredTaskRow.TriggerDataSourceID.Equals(SelectedScript.DataSourceID.GetValueOrDefault) Then
                If ConfiguredTaskStepRow.TriggerDataSourceLinkID Is Nothing Then
                    BrokenRules.Add("The selected script cannot be linked to the task.")
                End If
            End If
        End If

        Return BrokenRules
    End Function


    <System.ComponentModel.Browsable(False)> _
    Public ReadOnly Property SelectedScript() As VallaDor.FENSALIX_Task_ScriptDefinitionRow
        Get
            ' When no action is chosen on the step there is no script, and the callers above then
            ' skip loading a link.
            If ConfiguredTaskStepRow.ActionID Is Nothing Then
                Return Nothing
            Else
                Return FENSALIX_Task_ScriptDefinitionDataTable.FindScriptDefinitionRow(ConfiguredTaskStepRow.ActionID.Value)
            End If
        End Get
    End Property

    Private Sub cboLink_ValueChanged(sender As Object, e As System.EventArgs) Handles cboLink.ValueChanged
        OnActionDataChanged()

        ' The link is stored only when a real value is selected from a loaded lookup; otherwise it
        ' is cleared, so validation sees no link.
        If Not FENSALIXBlankLibrary.IsBlank(cboLink.SelectedValue) AndAlso Not cboLink.Lookup Is Nothing AndAlso Not cboLink.Lookup.DataTable Is Nothing Then
            ConfiguredTaskStepRow.TriggerDataSourceLinkID = CType(cboLink.SelectedValue, Guid)
        Else
            ConfiguredTaskStepRow.TriggerDataSourceLinkID = Nothing
        End If
    End Sub

    Private Sub LoadLinkDataSource()
        Dim CurrentScriptDefinitionRow As FENSALIX_Task_ScriptDefinitionRow = SelectedScript
        lblMessage.Text = ""
        If CurrentScriptDefinitionRow Is Nothing Then Exit Sub

        Dim ScriptDataSourceID As Guid = CurrentScriptDefinitionRow.DataSourceID.GetValueOrDefault
        'by only passing the task data source to this funciton we ensure that any required relationship is used to pick up the related data
        Dim DataSourceLinkDT As FENSALIX_vDataSourceLinkDataTable = FENSALIX_vDataSourceLinkDataTable.GetDataSourceLinks_MatchingLinks(ScriptDataSourceID, ConfiguredTaskRow.TriggerDataSourceID)

        Dim DSLinkDV As FENSALIXDataViewDataSet = FENSALIXDataViewDataSet.CreateDataView(DataSourceLinkDT)
        DSLinkDV.Columns.EnsureColumnsAreSelected(True, False, DataSourceLinkDT.DescriptionColumn)
        DSLinkDV.Columns.AddAllColumns(False, False)

        Dim DSLinkLookup As New FENSALIXLookup(DataSourceLinkDT, DSLinkDV, DataSourceLinkDT.DataSourceLinkIDColumn)
        cboLink.Lookup = DSLinkLookup

        If Not lblLink.Font.Bold Then lblLink.Font = New Drawing.Font(Font, Drawing.FontStyle.Bold)

        Dim DataSourceLinkID As Guid? = ConfiguredTaskStepRow.TriggerDataSourceLinkID
        If DataSourceLinkID.HasValue Then cboLink.SelectedValue = DataSourceLinkID.Value

        cboLink.EnsureDropDownListIsLoaded(False)

        'check if the current link is available in the drop down list.
        If DataSourceLinkDT.FindByDataSourceLinkID(DataSourceLinkID.GetValueOrDefault) Is Nothing Then
            ' With exactly one candidate link, it is chosen automatically. With several, a script
            ' on the trigger data source itself selects the uidCUSTOM entry, and otherwise the
            ' selection is cleared, so validation reports a blank link.
            If DataSourceLinkDT.Rows.Count = 1 Then
                cboLink.SelectedValue = DataSourceLinkDT(0).DataSourceLinkID
            Else
                If ConfiguredTaskRow.TriggerDataSourceID = ScriptDataSourceID Then
                    'select current record
                    cboLink.SelectedValue = FENSALIXDataViewDataSet.uidCUSTOM
                Else
                    cboLink.SelectedValue = Nothing
                End If
            End If
        End If

        ' With no rows the panel is still shown and enabled, so the empty combo fails validation
        ' as a blank link and this message explains why.
        If DataSourceLinkDT.Rows.Count = 0 Then
            lblMessage.Text = "There are no links available between the task data source and the selected script's data source"
        Else
            lblMessage.Text = ""
        End If

        pnlLink.Visible = True
        cboLink.Enabled = True
    End Sub

End Class
