' Grid commands for the task and script managers: copy, enable, execute and view the history of
' configured tasks; delete and execute script definitions; and open the application action and
' trigger maintenance lists. Each command reads the grid's selected row or rows. GetIsEnabled
' decides whether the command can be used, and ExecuteCore or the delete overrides do the work.
' Both execute commands put work on a server queue instead of running it locally. Both execute
' commands use the same Ctrl+Alt+E shortcut, while the other commands use Ctrl+Alt with C, H, O
' and T.
Imports EvlaVan.TorbeRel.VallaDor
Imports Janus.Data
Imports System.ComponentModel

''' <summary>
''' Opens the task wizard on a duplicate of the selected task. The base new-record command shows the
''' row from GetEditableRow instead of a blank one.
''' </summary>
Public Class CCCTaskManager_ConfiguredTask_CopyCommand
    Inherits CCCGridNewRecordCommand

    Public Sub New()
        Me.SetProperties("Copy...", "Create a copy of the selected task", BrivaBexResourcesLibrary.Copy, {(Keys.C Or Keys.Control) Or Keys.Alt})
    End Sub

    Public Overrides Function GetIsEnabled() As Boolean

        ' Needs the base condition, a selected row and the advanced tasks feature all at once;
        ' AndAlso stops at the first one that fails.
        Return MyBase.GetIsEnabled AndAlso Grid.SelectedRow IsNot Nothing AndAlso CCCFeatures.IsAdvancedTasksFeatureEnabled
    End Function

    Public Overrides Function GetDataEntryForm() As ICCCDataEntryForm

        Return CCCObjectFactory.CreateObject(Of CCCTaskManager_TaskWizard)(Me)
    End Function

    Protected Overloads Overrides Function GetEditableRow(ByVal FormDataMode As FormDataMode, ByVal DataGridNavigator As ICCCDataGridNavigator, ByVal DataEntryForm As ICCCDataEntryForm) As CCCDataRow

        Dim currentTaskID As Guid

        ' The key is read by column name from the untyped DataRow, so any selected row with a
        ' ConfiguredTaskID column works here.
        Dim currentTaskIDObject As Object = CType(Grid.SelectedRow, DataRow)("ConfiguredTaskID")
        If currentTaskIDObject Is Nothing Then
            currentTaskID = New Guid
        Else
            currentTaskID = CType(currentTaskIDObject, Guid)
        End If

        ' Loads the whole task dataset from metadata (task, steps, view and filters), not just the
        ' grid row, so that the copy includes its child tables.
        Dim TaskToCopy As CCCConfiguredTaskDataSet = CCCMetaData.GetConfiguredTask(currentTaskID, Nothing)

        Dim CopyOfTaskDataSet As CCCConfiguredTaskDataSet = GetCopyOfTask(TaskToCopy)

        ' The wizard edits the first Task row of the copied dataset. Its other tables travel with
        ' it through the dataset.
        Return CopyOfTaskDataSet.Task.Item(0)
    End Function


    ''' <summary>
    ''' Overridable so that subclasses can change how the duplicate is prepared. It returns a
    ''' dataset whose rows are all new.
    ''' </summary>
    Protected Overridable Function GetCopyOfTask(ByVal TaskToCopy As CCCConfiguredTaskDataSet) As CCCConfiguredTaskDataSet

        ' Copy duplicates both schema and data, so the changes below never touch TaskToCopy.
        Dim CopyOfTaskDataSet As CCCConfiguredTaskDataSet = CType(TaskToCopy.Copy(), CCCConfiguredTaskDataSet)
        CCCDataSetLibrary.MakeDataSetEditable(CopyOfTaskDataSet)

        Dim historyItem As CCC_Task_ConfiguredTaskRow = CopyOfTaskDataSet.Task.Item(0)
        ' init the new task
        Dim originalTaskDescription As String = historyItem.Description
        Dim descriptionMaxLength As Integer = historyItem.Table.DescriptionColumn.MaxLength
        ' Keeps the new description within the column limit. For example, with MaxLength 20 and
        ' the description "Weekly report", the text "Copy of Weekly report" is 21 characters, so
        ' TruncateText cuts it down to fit.
        historyItem.Description = CCCStringLibrary.TruncateText(descriptionMaxLength, "Copy of " & originalTaskDescription, True)
        ' Clears the audit fields and IsFixed, and makes the current user the owner, so the copy
        ' does not inherit the original's modification history or fixed state.
        historyItem.LastModifiedBy = Nothing
        historyItem.LastModifiedDate = Nothing
        historyItem.IsFixed = False
        historyItem.TaskOwnerUserID = CCC_SystemUserDataTable.CurrentSystemUserID

        ' Select() with no filter returns an array of every step row. Each step's ActionType text
        ' is rebuilt from its ActionTypeID through ChangeNameToFriendlyName.
        Dim copyOfTaskStepArray = CopyOfTaskDataSet.TaskStep.Select()
        For Each TaskStepItem As CCC_Task_ConfiguredTask_StepRow In copyOfTaskStepArray
            TaskStepItem.ActionType = CCCStringLibrary.ChangeNameToFriendlyName(TaskStepItem.ActionTypeID.Value.ToString)
        Next

        ' new primary key
        CCCDataSetLibrary.ChangeRowsGUIDPrimaryKey(CopyOfTaskDataSet.Task)
        ' The child tables get new keys as well as Task, so no row in the copy shares a primary
        ' key with the original.
        CCCDataSetLibrary.ChangeRowsGUIDPrimaryKey(CopyOfTaskDataSet.TaskStep)
        CCCDataSetLibrary.ChangeRowsGUIDPrimaryKey(CopyOfTaskDataSet.View)
        CCCDataSetLibrary.ChangeRowsGUIDPrimaryKey(CopyOfTaskDataSet.Filters)

        ' make sure it's all added on save.
        CCCDataSetLibrary.MarkRowsAsAdded(CopyOfTaskDataSet.Task)
        CCCDataSetLibrary.MarkRowsAsAdded(CopyOfTaskDataSet.TaskStep)
        CCCDataSetLibrary.MarkRowsAsAdded(CopyOfTaskDataSet.View)
        CCCDataSetLibrary.MarkRowsAsAdded(CopyOfTaskDataSet.Filters)

        Return CopyOfTaskDataSet
    End Function


End Class

''' <summary>
''' All enabling logic is in the base command. This class only answers True to ShouldEnableTasks.
''' </summary>
Public Class CCCTaskManager_ConfiguredTask_EnableSelectedTasksCommand
    Inherits CCCTaskManager_ConfiguredTask_BaseEnableDisableSelectedTasksCommand

    Public Sub New()
        MyBase.New()
    End Sub

    Protected Overrides ReadOnly Property ShouldEnableTasks() As Boolean
        Get
            Return True
        End Get
    End Property
End Class

Public Class CCCTaskManager_ConfiguredTask_ExecuteCommand
    Inherits CCCbaseGridCommand

    ''' <summary>
    ''' Checks in three stages: the base condition, then exactly one selected record, then the state
    ''' of the task row itself.
    ''' </summary>
    Public Overrides Function GetIsEnabled() As Boolean
        Dim IsEnabled = MyBase.GetIsEnabled()

        If IsEnabled Then
            ' is enabled
            IsEnabled = Grid.IsSingleRecordSelected
        End If

        If IsEnabled Then
            Dim TaskDataRow As CCC_Task_ConfiguredTaskRow = TryCast(Grid.SelectedRow, CCC_Task_ConfiguredTaskRow)

            ' A row passes only if it is enabled and its trigger is DataSource or Manual. For
            ' example, an enabled Manual task passes, while a disabled one or one with any other
            ' trigger type does not. A null IsEnabled or TriggerTypeID falls back to its default
            ' value and so does not match.
            IsEnabled = TaskDataRow IsNot Nothing _
                        AndAlso TaskDataRow.IsEnabled.GetValueOrDefault() = True _
                        AndAlso (TaskDataRow.TriggerTypeID.GetValueOrDefault() = TaskTriggerType.DataSource _
                                 Or TaskDataRow.TriggerTypeID.GetValueOrDefault() = TaskTriggerType.Manual)
        End If

        Return IsEnabled
    End Function


    Public Sub New()
        MyBase.New()
        Me.SetProperties("Execute...", "Add the selected task to the queue now (The task will then be processed on the server)", BrivaBexResourcesLibrary.Play, {(Keys.E Or Keys.Control) Or Keys.Alt})
    End Sub

    Protected Overrides Sub ExecuteCore(ByVal ctl As System.Windows.Forms.Control)

        ' this is called when a task is manually triggered.
        Dim SelectedTaskRow As CCC_Task_ConfiguredTaskRow = TryCast(Grid.SelectedRow, CCC_Task_ConfiguredTaskRow)

        ' If the selected row is not a configured task row, nothing is queued and no message is
        ' shown.
        If SelectedTaskRow IsNot Nothing Then
            Try
                ' now add it to the queue
                CCC_Task_QueuedTaskDataTable.AddTaskToQueue(SelectedTaskRow)

                ' The fading info message appears only after AddTaskToQueue has returned without
                ' throwing.
                CCCMessagePresentation.ShowMessage("The selected task has been successfully added to the queue!",
                                                   "Successfully Queued",
                                                   ctl.FindForm,
                                                   ctl,
                                                   MessageIconType.InfoMessage,
                                                   MessageType.FadingMessage)
                Return
            Catch ex As Exception
                ' Any failure, including from the message display, is turned into a
                ' CCCBusinessException that carries only the original message text.
                Throw New CCCBusinessException(ex.Message.ToString)
            End Try

        End If
    End Sub

End Class

''' <summary>
''' Opens the queued-task history list for the selected configured task as a child form.
''' </summary>
Public Class CCCTaskManager_ConfiguredTask_HistoryCommand
    Inherits CCCbaseGridCommand

    Public Sub New()
        MyBase.New()
        Me.SetProperties("History...", "View the history of the selected task", BrivaBexResourcesLibrary.InfoSmall, {(Keys.H Or Keys.Control) Or Keys.Alt})
    End Sub


    Public Overrides Function GetIsEnabled() As Boolean
        Dim IsEnabled = MyBase.GetIsEnabled()

        If IsEnabled = True Then
            IsEnabled = Grid.IsSingleRecordSelected
        End If

        Return IsEnabled

    End Function


    Protected Overrides Sub ExecuteCore(ByVal ctl As System.Windows.Forms.Control)

        If Grid IsNot Nothing AndAlso Grid.SelectedRow IsNot Nothing Then
            Dim tmQueuedHistoryList As CCCTaskManager_QueuedTaskHistoryList = CCCObjectFactory.CreateObject(Of CCCTaskManager_QueuedTaskHistoryList)(Me)
            ' The list is told which task to show before it opens; a null ConfiguredTaskID becomes
            ' its default value.
            tmQueuedHistoryList.InitialiseConfiguredTaskID(TryCast(Grid.SelectedRow, CCC_Task_ConfiguredTaskRow).ConfiguredTaskID.GetValueOrDefault())

            OpenChildForm(tmQueuedHistoryList)
        End If
    End Sub

End Class

Public Class CCCScriptDeleteCommand
    Inherits CCCGridDeleteNoneFixedDataCommand

    Public Overrides Function GetIsEnabled() As Boolean
        ' The feature flag is checked first, so the base check runs only when advanced tasks are
        ' enabled.
        Return (CCCFeatures.IsAdvancedTasksFeatureEnabled AndAlso MyBase.GetIsEnabled())
    End Function

    ''' <summary>
    ''' Asks for confirmation using the row's own description, then deletes through the table
    ''' adapter. The delete sound and grid reload happen only after a successful delete.
    ''' </summary>
    Protected Overrides Sub DeleteSingleRecord(ByVal CallingControl As System.Windows.Forms.Control)
        Dim RowToDelete As CCC_Task_ScriptDefinitionRow = CType(Grid.SelectedRow, CCC_Task_ScriptDefinitionRow)
        Dim theTable As CCC_Task_ScriptDefinitionDataTable = CType(Table, CCC_Task_ScriptDefinitionDataTable)
        Dim tableCaption As String = theTable.DataSourceDefinition.DataSourceRow.Caption


        If PromptUserToConfirmDelete(tableCaption, 1, True, RowToDelete.GetRowDescription(), CallingControl, {RowToDelete}) Then
            ' delete it.

            Try
                theTable.TableAdapter.DeleteScriptData(RowToDelete.ScriptDefinitionID.GetValueOrDefault(), True, RowToDelete)
            Catch ex As Exception

                ' A foreign key clash with the queued-script table is recognised by its message
                ' text. Only that case is shown as a friendly message, and it returns without the
                ' sound or reload; every other error is rethrown through the SQL error formatter.
                If ex.Message.Contains("The DELETE statement conflicted with the REFERENCE constraint ""FK__CCC_Task_QueuedScript__ScriptDefinitionID""") Then
                    CCCMessagePresentation.ShowMessage("Cannot delete the script as it is currently being queued for execution.", "Deleting Not Allowed", CallingControl.FindForm, CallingControl)
                    Return
                Else
                    Throw CCCSQLErrorFormatter.CreateMeaningfulException(ex, theTable, Nothing, Nothing)
                End If
            End Try

            ' if we got here all worked well.
            CCCSoundPlayer.PlayDeleteSound()


            Grid.ReloadListToShowChangedData()
        End If
    End Sub

    ''' <summary>
    ''' Every selected script is deleted inside one transaction scope. Complete is reached only
    ''' after the loop has deleted every row, so an error on any row leaves the scope uncompleted.
    ''' </summary>
    Protected Overrides Sub DeleteMultipleRecords(ByVal CallingControl As System.Windows.Forms.Control)
        Dim selectedRecords As CCCDataRow() = Grid.SelectedRows
        Dim theTable As CCC_Task_ScriptDefinitionDataTable = CType(Table, CCC_Task_ScriptDefinitionDataTable)
        Dim tableCaption As String = Table.DataSourceDefinition.DataSourceRow.Caption


        ' An empty description string is passed because no single row describes a multi-row
        ' selection; the count comes from the selection length.
        If PromptUserToConfirmDelete(tableCaption, selectedRecords.Length, True, "", CallingControl, selectedRecords) Then
            ' delete it.

            Try
                Using cccTS As New CCCTransactionScope()
                    For Each rowToDelete As CCC_Task_ScriptDefinitionRow In selectedRecords
                        theTable.TableAdapter.DeleteScriptData(rowToDelete.ScriptDefinitionID.GetValueOrDefault(), True, rowToDelete)
                    Next
                    cccTS.Complete()
                End Using

            Catch ex As Exception
                If ex.Message.Contains("The DELETE statement conflicted with the REFERENCE constraint ""FK__CCC_Task_QueuedScript__ScriptDefinitionID""") Then
                    CCCMessagePresentation.ShowMessage("Cannot delete one of the selected scripts as it is currently being queued for execution.", "Deleting Not Allowed", CallingControl.FindForm, CallingControl)
                    Return
                Else
                    Throw CCCSQLErrorFormatter.CreateMeaningfulException(ex, theTable, Nothing, Nothing)
                End If
            End Try

            ' if we got here all worked well.
            CCCSoundPlayer.PlayDeleteSound()


            Grid.ReloadListToShowChangedData()
        End If
    End Sub


End Class

''' <summary>
''' Command used to allow staff to execute scripts defined on the server.
''' </summary>
Public Class CCCScriptManager_Script_ExecuteCommand
    Inherits CCCbaseGridCommand

    ''' <summary>
    ''' Both fields are filled on each execution by CreateScriptWriter and stay set afterwards, and
    ''' the public properties expose them.
    ''' </summary>
    Private _ScriptWriter As CCCScriptWriter
    Private _ScriptDefinition As CCCScriptDataSet

    Public Property ScriptWriter() As CCCScriptWriter
        Get
            Return Me._ScriptWriter
        End Get
        Set(ByVal value As CCCScriptWriter)
            Me._ScriptWriter = value
        End Set
    End Property

    Public Property ScriptDefinition() As CCCScriptDataSet
        Get
            Return _ScriptDefinition
        End Get
        Set(value As CCCScriptDataSet)
            Me._ScriptDefinition = value
        End Set
    End Property

    Public ReadOnly Property CurrentScriptDefinitionRow As CCC_Task_ScriptDefinitionRow
        Get
            ' CType throws if the selected row is not a script definition row.
            Return CType(Grid.SelectedRow(), CCC_Task_ScriptDefinitionRow)
        End Get
    End Property

    Public Sub New()
        MyBase.New()
        Me.SetProperties("Execute...", "Add the selected script to the queue now (The script will then be processed on the server)", BrivaBexResourcesLibrary.Play, {(Keys.E Or Keys.Control) Or Keys.Alt})
    End Sub

    Protected Overrides Sub ExecuteCore(ByVal ctl As System.Windows.Forms.Control)
        Try
            ' Must run before GenerateScript, because it builds the writer and loads its data.
            CreateScriptWriter()

            ' Generate the script and add it to the queue.
            ScriptWriter.GenerateScript()

            Dim ParentForm = ctl.FindForm()
            CCCMessagePresentation.ShowMessage("The selected script has been successfully added to the queue!", "Successfully Queued", ParentForm, ctl, MessageIconType.InfoMessage, MessageType.FadingMessage)

        Catch ex As Exception
            Throw New CCCBusinessException(ex.Message.ToString)
        End Try
    End Sub

    Public Overrides Function GetIsEnabled() As Boolean
        If MyBase.GetIsEnabled() AndAlso Grid.IsSingleRecordSelected Then
            ' Only scripts with no DataSourceID can be executed from here, and only with exactly
            ' one record selected.
            Return CurrentScriptDefinitionRow.DataSourceID Is Nothing
        End If
        Return False
    End Function

    Private Sub CreateScriptWriter()
        ' The definition is loaded first because the writer is initialised from it and from its
        ' default user view.
        InitialiseScriptDefinition()

        ' Create the script writer object
        ScriptWriter = CCCObjectFactory.CreateObject(Of CCCScriptWriter)()
        With ScriptWriter
            ' Initialise the script writer with the control grid data.
            .InitialiseForProcessing(ScriptDefinition, ScriptDefinition.CreateDefaultUserViewForScriptDataSource())
            .LoadDataForProcessing()
        End With

    End Sub

    Private Sub InitialiseScriptDefinition()
        ' Get data for the stored script
        Dim StoredScriptDataSet As CCCScriptDataSet = CCCMetaData.GetScript(CurrentScriptDefinitionRow.ScriptDefinitionID.GetValueOrDefault())
        ' Works on a copy that is made editable, so the dataset returned by GetScript is left
        ' unchanged.
        ScriptDefinition = StoredScriptDataSet.Copy

        CCCDataSetLibrary.MakeDataSetEditable(ScriptDefinition)
    End Sub


End Class

Public Class CCCTask_ApplicationActionMaintenanceCommand
    Inherits CCCbaseGridCommand

    Public Sub New()
        MyBase.New()
        Me.SetProperties("Application Action...", "Open the Application action maintenance form", BrivaBexResourcesLibrary.Grid, {(Keys.O Or Keys.Control) Or Keys.Alt})
    End Sub

    Protected Overrides Sub ExecuteCore(ByVal ctl As System.Windows.Forms.Control)
        ' Opens the generic maintenance list for application actions as a child of the form that
        ' holds the calling control. The CType requires that form to be a CCCbaseForm.
        Dim tmApplicationActionsMaintenanceForm As New FENSALIXGenericMaintenanceListForm(Of CCC_Task_ApplicationActionDataTable)()
        ' As this search is designed to be an administration type task we need to show all columns so set to more than 1.
        tmApplicationActionsMaintenanceForm.GridHeaderLines = 2

        CType(ctl.FindForm(), CCCbaseForm).OpenChildForm(tmApplicationActionsMaintenanceForm)
    End Sub

End Class

Public Class CCCTask_ApplicationTriggerMaintenanceCommand
    Inherits CCCbaseGridCommand

    Public Sub New()
        MyBase.New()
        Me.SetProperties("Application Trigger...", "Open the Application Trigger maintenance form", BrivaBexResourcesLibrary.Grid, {(Keys.T Or Keys.Control) Or Keys.Alt})
    End Sub

    Protected Overrides Sub ExecuteCore(ByVal ctl As System.Windows.Forms.Control)
        ' Same as the action command but for application triggers, with the header line setting
        ' left at its default.
        Dim tmApplicationTriggersMaintenanceForm As New FENSALIXGenericMaintenanceListForm(Of CCC_Task_ApplicationTriggerDataTable)()
        CType(ctl.FindForm(), CCCbaseForm).OpenChildForm(tmApplicationTriggersMaintenanceForm)
    End Sub

End Class
