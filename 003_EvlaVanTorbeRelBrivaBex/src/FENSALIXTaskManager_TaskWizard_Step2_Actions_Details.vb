' Drives the action step of the task wizard: the user picks an action type, then an action of that
' type, and a matching configuration panel is built, reused or removed to edit the step's
' ActionData. Changes to the type field reload the action drop-down and relabel it, and changes to
' either field are written to DataRow before SetupConfigPanel reads them back.
' InitialiseFormForDataRow must run first, because every handler and helper here reads DataRow and
' DataSet. The hosted panel takes part in validation, help contexts and the edited-data flag.
Option Explicit On
Imports EvlaVan.TorbeRel.VallaDor

Public Class FENSALIXTaskManager_TaskWizard_Step2_Actions_Details

    ''' <summary>
    ''' Builds help context keys from the hosted panel's class name and the step's IDs; a missing ID
    ''' becomes its type's default value rather than being skipped.
    ''' </summary>
    Public Overrides Function GetHelpAdditionalContexts() As IEnumerable(Of String)
        Dim Contexts As New List(Of String)

        If Me.ActionConfigPanel.Controls.Count > 0 Then
            Dim uc = TryCast(Me.ActionConfigPanel.Controls(0), CCCbaseActionConfigurationPanel)
            If uc IsNot Nothing Then
                Contexts.Add($"FENSALIXTaskManager_TaskWizard.{uc.GetType().Name}")
            End If
        End If

        If DataRow IsNot Nothing Then
            Contexts.Add($"FENSALIXTaskManager_TaskWizard.ActionTypeID={DataRow.ActionTypeID.GetValueOrDefault().ToString}")
            Contexts.Add($"FENSALIXTaskManager_TaskWizard.ActionID={DataRow.ActionID.GetValueOrDefault().ToString}")
        End If

        Return Contexts
    End Function

    Public Property IsFormReadonly As Boolean = False

    Public Overrides Sub InitialiseFormForDataRow(Row As FENSALIX_Task_ConfiguredTask_StepRow, MakeFieldsReadOnly As Boolean)

        ' IsFormReadonly is not passed to the base call, so it is applied here through the
        ' per-field overrides.
        Dim IsEffectivelyReadOnly = MakeFieldsReadOnly OrElse Me.IsFormReadonly

        MyBase.InitialiseFormForDataRow(Row, MakeFieldsReadOnly)

        If IsEffectivelyReadOnly Then
            For Each ctl In FENSALIXFormLibrary.GetAllChildControls(Of FENSALIXField)(Me)
                ctl.IsReadOnlyOverride = True
            Next
            ' The enable field stays editable even when every other field is locked.
            Me.IsEnabledFENSALIXField.IsReadOnlyOverride = False
        End If

        ' False keeps the stored ActionData, because this is a load and not a user change of
        ' action.
        Me.SetupConfigPanel(False)
        Me.SetupActionIDFieldFindButton()

        ' A null flag counts as False, so it selects optCompleteWithNoErrors.
        If Me.DataRow.ShouldContinueToNextStepWhenError.GetValueOrDefault Then
            Me.optImmediately.Checked = True
        Else
            Me.optCompleteWithNoErrors.Checked = True
        End If
    End Sub

    Private Sub fldActionTypeID_ValueChanged(sender As System.Object, e As System.EventArgs) Handles fldActionTypeID.ValueChanged

        ' The binding is written first so DataRow.ActionTypeID is current before SetupConfigPanel
        ' reads it; the action and its data are cleared because an action ID only has meaning
        ' within its type.
        If Me.fldActionTypeID.IsUserEnteringValue Then
            Me.fldActionTypeID.DataBindings(0).WriteValue()
            Me.fldActionID.Value = Nothing
            Me.DataRow.ActionData = Nothing
        End If

        Dim CaptionText As String = ""
        If Not FENSALIXBlankLibrary.IsBlank(Me.fldActionTypeID.Value) Then
            Dim ActionType = CType(Me.fldActionTypeID.Value, TaskActionType)
            CaptionText = FENSALIXStringLibrary.ChangeNameToFriendlyName(ActionType.ToString)
        Else
            CaptionText = "Action"
        End If

        ' A blank type falls back to "Action", which is then enclosed with an empty prefix and a
        ' ":" suffix.
        CaptionText = FENSALIXStringLibrary.EnsureStringIsEnclosed(CaptionText, "", ":")

        ' The drop-down is reloaded only when the caption changes, so a change that gives the same
        ' caption keeps the current list.
        If Me.fldActionID.CaptionOverride <> CaptionText Then
            Me.fldActionID.CaptionOverride = CaptionText

            If FENSALIXBlankLibrary.IsBlank(Me.fldActionTypeID.Value) Then
                Me.fldActionID.ReloadDropDownList(Nothing)
            Else
                Dim ActionTypeID = FENSALIXDataTypeConverter.Convert(Of TaskActionType)(Me.fldActionTypeID.Value)
                ' The lookup depends on both the chosen type and whether the task is triggered
                ' from data source data.
                Dim lookup = Me.DataRow.Table.CreateLookupForActionID(ActionTypeID, Me.DataSet.IsTriggeredFromDataSourceData)
                Me.fldActionID.ReloadDropDownList(lookup)
            End If
        End If

        If Me.fldActionTypeID.IsUserEnteringValue Then
            Me.SetupConfigPanel(True)
        End If
        Me.SetupActionIDFieldFindButton()
    End Sub

    Private Sub fldActionID_FindButtonClicked(sender As System.Object, e As System.EventArgs) Handles fldActionID.FindButtonClicked
        ' The find button opens script maintenance only for application-specific actions that
        ' already have a lookup loaded.
        If Me.DataRow.ActionTypeID = TaskActionType.ApplicationSpecificAction Then
            If Me.fldActionID.Lookup IsNot Nothing Then
                Me.fldActionID.MaintainDataForCombo(CreateActionMaintainDataFormComboForm_Script())
            End If
        End If
    End Sub

    Private Sub fldActionID_ValueChanged(sender As System.Object, e As System.EventArgs) Handles fldActionID.ValueChanged
        If Me.fldActionID.IsUserEnteringValue Then
            ' Writing the binding puts the new ActionID into DataRow, where SetupConfigPanel reads
            ' it, and that call also clears the old ActionData.
            Me.fldActionID.DataBindings(0).WriteValue()
            Me.SetupConfigPanel(True)
            ' The local cache for the step table is dropped after the action changes.
            FENSALIXDataCache.RemoveLocalCacheForDataSource(FENSALIXObjectFactory.CreateObject(Of FENSALIX_Task_ConfiguredTask_StepDataTable)(Me))
        End If
    End Sub

    ''' <summary>
    ''' Panel choice: application-specific actions on Manual or DataSource triggers get no panel;
    ''' otherwise a panel is built only when both IDs are set and the factory returns one.
    ''' </summary>
    Private Sub SetupConfigPanel(blnClearActionData As Boolean)
        'Show/Hide the config panel based on its Action Type - if its a trigger step we don't want any info so we hide the config panel
        Dim ShouldHideConfigPanel As Boolean = False

        If Me.DataRow.ActionTypeID.HasValue Then
            If Me.DataRow.ActionTypeID.Value = TaskActionType.ApplicationSpecificAction Then
                'if the trigger type is User or Data then we don't have a configuration for this step
                If Me.DataSet.Task.Item(0).TriggerTypeID.GetValueOrDefault = TaskTriggerType.Manual OrElse Me.DataSet.Task.Item(0).TriggerTypeID.GetValueOrDefault = TaskTriggerType.DataSource Then
                    ShouldHideConfigPanel = True
                End If
            End If
        End If

        If ShouldHideConfigPanel Then
            Me.TabConfigPanel.Visible = False
            Me.RemoveOldPanels()
            Return
        Else
            Me.TabConfigPanel.Visible = True

            If Me.DataRow.ActionTypeID.HasValue AndAlso Me.DataRow.ActionID.HasValue Then

                ' A panel is always created here, even when an existing one may be reused.
                Dim NewPanel As CCCbaseActionConfigurationPanel = FENSALIXActionConfigurationPanelFactory.CreatePanel(Me.DataRow.ActionTypeID.GetValueOrDefault, Me.DataRow.ActionID.GetValueOrDefault)

                If NewPanel IsNot Nothing Then
                    ' we might want to re-use this panel from any existing panel
                    Dim ExistingPanel As CCCbaseActionConfigurationPanel = Nothing
                    If Me.ActionConfigPanel.Controls.Count > 0 Then
                        ExistingPanel = TryCast(Me.ActionConfigPanel.Controls(0), CCCbaseActionConfigurationPanel)
                        If ExistingPanel Is Nothing Then
                            Debug.Assert(False, "Existing panel is not a known 'CCCbaseActionConfigurationPanel'")
                            RemoveOldPanels()
                        Else
                            'We do have an existing panel, and if its the same type as the new Panel we need we can re-use it
                            'otherwise we destroy the old one
                            If ExistingPanel.GetType IsNot NewPanel.GetType Then
                                'existing panel is not the right type, so we destroy it so we can create a new one
                                RemoveOldPanels()
                            Else
                                'Existing Panel is of the right type, so we re-use it (and destroy the new panel)
                                NewPanel.Dispose()
                                ' From here NewPanel refers to the hosted panel, so the following
                                ' steps act on whichever one is shown.
                                NewPanel = ExistingPanel
                            End If
                        End If
                    End If
                    'if we have a new panel but no existing panel then we need to add it to our tab
                    If Me.ActionConfigPanel.Controls.Count = 0 Then
                        Me.ActionConfigPanel.Controls.Add(NewPanel)
                        NewPanel.Dock = DockStyle.Fill
                    End If

                    If blnClearActionData Then
                        Me.DataRow.ActionData = Nothing
                    End If

                    ' Only IsFormReadonly is passed on; the MakeFieldsReadOnly argument of
                    ' InitialiseFormForDataRow does not reach the panel.
                    NewPanel.IsPanelReadonly = Me.IsFormReadonly

                    Try
                        'We always, always call Initialise panel - otherwise if the ActionData is changed we won't know 
                        NewPanel.InitialisePanel(Me.DataRow)
                    Catch ex As Exception
                        ' A failing panel initialisation is shown to the user but does not stop
                        ' the handler from being attached.
                        FENSALIXMessagePresentation.ShowExceptionMessage(ex, Me.CallingForm, Nothing)
                    End Try

                    'If the action data changes then we need to set our form as hasUserEditedData = True
                    RemoveHandler NewPanel.ActionDataChanged, AddressOf Me.Panel_ActionDataChanged
                    ' Removing before adding keeps a reused panel from being subscribed twice.
                    AddHandler NewPanel.ActionDataChanged, AddressOf Me.Panel_ActionDataChanged

                Else
                    RemoveOldPanels()
                End If
            Else
                RemoveOldPanels()
            End If
        End If

        'If the config panel isn't there then we hide it.
        Me.TabConfigPanel.Visible = (Me.ConfigurationPanel IsNot Nothing)

        ' Refreshes the application context after the panel set-up has changed.
        FENSALIXApplicationContext.SetCurrentContext(Me)

    End Sub

    ''' <summary>
    ''' Returns Nothing when there is no child, or when the first child is not a base configuration
    ''' panel.
    ''' </summary>
    Protected ReadOnly Property ConfigurationPanel() As CCCbaseActionConfigurationPanel
        Get
            If Me.ActionConfigPanel.Controls.Count > 0 Then
                Return TryCast(Me.ActionConfigPanel.Controls(0), CCCbaseActionConfigurationPanel)
            Else
                Return Nothing
            End If
        End Get
    End Property

    Private Sub RemoveOldPanels()
        'Remove any existing config panel
        While Me.ActionConfigPanel.Controls.Count > 0
            Dim OldPanel As Control = Me.ActionConfigPanel.Controls(0)

            Me.Controls.Remove(OldPanel)
            OldPanel.Dispose()
        End While

        Debug.Assert(Me.ActionConfigPanel.Controls.Count = 0)

    End Sub

    ''' <summary>
    ''' Broken rules from the hosted panel are added to the form's own rules, so an invalid
    ''' configuration fails form validation.
    ''' </summary>
    Protected Friend Overrides Function ValidateForm() As FENSALIXBrokenRulesList
        Dim Brokenrules As FENSALIXBrokenRulesList = MyBase.ValidateForm
        If Me.ConfigurationPanel IsNot Nothing Then
            Brokenrules.AppendRules(Me.ConfigurationPanel.ValidatePanel)
        End If

        Return Brokenrules
    End Function

    Private Sub Panel_ActionDataChanged(sender As Object, e As EventArgs)
        ' Panel edits go through ActionData rather than bound fields, so the edited flag is set
        ' here.
        Me.HasUserEditedData = True
    End Sub

    ''' <summary>
    ''' Builds a script list-and-details form with its new, delete and bulk update commands hidden,
    ''' for use from the action find button.
    ''' </summary>
    Private Function CreateActionMaintainDataFormComboForm_Script() As CCCbaseForm
        Dim form As FENSALIXGenericMaintenanceListAndDetailsForm(Of FENSALIX_Task_ScriptDefinitionDataTable, FENSALIXScriptManager_ScriptDetails) = FENSALIXObjectFactory.CreateObject(Of FENSALIXGenericMaintenanceListAndDetailsForm(Of FENSALIX_Task_ScriptDefinitionDataTable, FENSALIXScriptManager_ScriptDetails))()
        With form.grdList
            .NewRecordCommand.IsVisible = False
            .NewRecordCommand.IsVisible = False
            .DeleteCommand.IsVisible = False
            .DeleteCommand.IsEnabled = False
            .BulkUpdatesCommand.IsVisible = False
            .BulkUpdatesCommand.IsEnabled = False
        End With
        Return form
    End Function

    Private Sub SetupActionIDFieldFindButton()
        'we only want to allow Maintain_Data for step 1 where its a trigger
        If Me.DataRow.ActionTypeID.HasValue Then
            ' When the type is null the override is left as it was.
            Me.fldActionID.ShowFindButtonOverride = (Me.DataRow.ActionTypeID.GetValueOrDefault = TaskActionType.ApplicationSpecificAction)
        End If
    End Sub

    Private Sub optImmediately_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles optImmediately.CheckedChanged
        ' Before the form is created, checked changes are not written back to DataRow.
        If Me.Created Then
            Me.DataRow.ShouldContinueToNextStepWhenError = Me.optImmediately.Checked
        End If
    End Sub
End Class
