' Grid commands for the task screens: they cancel queued scripts or tasks, delete configured
' tasks, and export or import configured task definitions as .ccctsk.xml files. The two cancel
' commands give their base command a status rule and confirmation texts, hand the rows to the
' table adapter, and then reload the grid. The delete command asks for confirmation and deletes
' through the table adapter, using one transaction scope for a multi-row delete. It turns a
' queued-task foreign key conflict into a plain message, then invalidates the cache and drops the
' rows locally. Import keeps the user's answer to a name conflict in a field that is reset for
' each run, so a "Replace All" answer carries across the remaining files.
Imports EvlaVan.TorbeRel.VallaDor
Imports System.IO

''' <summary>
''' Cancel command for queued script rows; the row filter and confirmation texts below override the
''' base cancel command.
''' </summary>
Public Class FENSALIXCancelScriptCommand
    Inherits CCCbaseCancelCommand

#Region " Construction "
    ''' <summary>
    ''' Sets the caption and description, with Nothing for the image and an empty key array, so the
    ''' command has no shortcut key.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        SetProperties("Cancel Script", _
            "Requests that the service cancels the selected script(s). " + _
            "The service will cancel the script(s) at the next opportunity", _
            Nothing, New Keys() {})
    End Sub
#End Region  'Construction

#Region " Protected Methods "

    ''' <summary>
    ''' Me.Table must be a queued script table for this assignment to succeed. The grid is reloaded
    ''' after the adapter call so that changed statuses show up.
    ''' </summary>
    Protected Overrides Sub DeleteOrCancelRows(ByVal rows As System.Data.DataRow())
        Dim FENSALIX_Task_QueuedScript As FENSALIX_Task_QueuedScriptDataTable = Me.Table
        FENSALIX_Task_QueuedScript.TableAdapter.CancelScripts(rows, FENSALIX_Task_QueuedScript)
        Me.Grid.ReloadListToShowChangedData()
    End Sub

    ''' <summary>
    ''' Used as the prompt text; it warns that a running script may already have done part of its
    ''' work before it stops.
    ''' </summary>
    Protected Overrides Function GetConfirmDeleteMessage() As String
        Return "Are you sure that you want to cancel the selected script(s). " + _
            "If any scripts are currently running they may be cancelled after they have " + _
            "completed some of their work"
    End Function

    Protected Overrides Function GetConfirmDeleteTitle() As String
        Return "Confirm Cancel Scripts"
    End Function

    ''' <summary>
    ''' Returns True only for Complete, Cancelling, Errors and Pending; any other status, or a row
    ''' that is not a queued script row, gives False.
    ''' </summary>
    Protected Overrides Function ShouldRowBeDeletedOrCancelled(ByVal row As FENSALIXDataRow) As Boolean
        Dim taskRow As FENSALIX_Task_QueuedScriptRow = TryCast(row, FENSALIX_Task_QueuedScriptRow)
        If taskRow IsNot Nothing Then
            ' A null StatusID is read as the enum's default value and falls into whichever case
            ' that value matches.
            Select Case taskRow.StatusID.GetValueOrDefault
                Case TaskStatus.Complete, TaskStatus.Cancelling, TaskStatus.Errors, TaskStatus.Pending
                    Return True
                Case Else
                    Return False
            End Select
        Else
            Return False
        End If
    End Function
#End Region  'Protected Methods

End Class

''' <summary>
''' Same pattern as the script cancel command, but for queued task rows and the adapter's
''' CancelTasks.
''' </summary>
Public Class FENSALIXCancelTaskCommand
    Inherits CCCbaseCancelCommand
#Region " Construction "
    Public Sub New()
        MyBase.New()
        SetProperties("Cancel Task", _
            "Requests that the service cancels the selected task(s). " + _
            "The service will cancel the task(s) at the next opportunity", _
            Nothing, New Keys() {})
    End Sub
#End Region  'Construction

#Region " Protected Methods "
    ''' <summary>
    ''' Me.Table must be a queued task table; the grid is reloaded so the new statuses are shown.
    ''' </summary>
    Protected Overrides Sub DeleteOrCancelRows(ByVal rows As System.Data.DataRow())
        Dim FENSALIX_Task_QueuedTask As FENSALIX_Task_QueuedTaskDataTable = Me.Table
        FENSALIX_Task_QueuedTask.TableAdapter.CancelTasks(rows, FENSALIX_Task_QueuedTask)
        Me.Grid.ReloadListToShowChangedData()
    End Sub
    Protected Overrides Function GetConfirmDeleteMessage() As String
        Return "Are you sure that you want to cancel the selected task(s). " + _
            "If any tasks are currently running they may be cancelled after they have " + _
            "completed some of their work"
    End Function

    Protected Overrides Function GetConfirmDeleteTitle() As String
        Return "Confirm Cancel Tasks"
    End Function

    ''' <summary>
    ''' Same status rule as for scripts: Complete, Cancelling, Errors and Pending give True, and
    ''' anything else, including a row of another type, gives False.
    ''' </summary>
    Protected Overrides Function ShouldRowBeDeletedOrCancelled(ByVal row As FENSALIXDataRow) As Boolean
        Dim taskRow As FENSALIX_Task_QueuedTaskRow = TryCast(row, FENSALIX_Task_QueuedTaskRow)
        If taskRow IsNot Nothing Then
            Select Case taskRow.StatusID.GetValueOrDefault
                Case TaskStatus.Complete, TaskStatus.Cancelling, TaskStatus.Errors, TaskStatus.Pending
                    Return True
                Case Else
                    Return False
            End Select
        Else
            Return False
        End If
    End Function
#End Region  'Protected Methods

End Class

''' <summary>
''' Delete command for configured task rows; it overrides the single and multiple delete paths of
''' its base command.
''' </summary>
Public Class FENSALIXConfiguredTaskDeleteCommand
    Inherits FENSALIXGridDeleteNoneFixedDataCommand

    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' AndAlso short-circuits, so the base check is not consulted while the advanced tasks feature
    ''' is off.
    ''' </summary>
    Public Overrides Function GetIsEnabled() As Boolean
        Return FENSALIXFeatures.IsAdvancedTasksFeatureEnabled AndAlso MyBase.GetIsEnabled()

    End Function

    ''' <summary>
    ''' Deletes the selected configured task after confirmation; a queued-task reference blocks the
    ''' delete with a message instead of an error.
    ''' </summary>
    Protected Overrides Sub DeleteSingleRecord(ByVal CallingControl As Control)

        ' CType throws if the selected row is not a configured task row.
        Dim rowToDelete As FENSALIX_Task_ConfiguredTaskRow = CType(Me.Grid.SelectedRow,  FENSALIX_Task_ConfiguredTaskRow)
        Dim configuredTask As FENSALIX_Task_ConfiguredTaskDataTable =  CType(Me.Table, FENSALIX_Task_ConfiguredTaskDataTable)

        ' The data source caption is the table name shown in the confirmation prompt.
        Dim delimitedTablename As String = configuredTask.DataSourceDefinition.DataSourceRow.Caption

        ' The prompt takes the rows as an array, so the single row is wrapped in one.
        Dim rows As FENSALIXDataRow() = {rowToDelete}
        If PromptUserToConfirmDelete(delimitedTablename, 1, True, rowToDelete.GetRowDescription(), CallingControl, rows) Then
            Try
                ' A null ConfiguredTaskID is passed as Guid.Empty through GetValueOrDefault.
                configuredTask.TableAdapter.DeleteConfiguredTaskData(rowToDelete.ConfiguredTaskID.GetValueOrDefault, True, rowToDelete)
                ' The cache is invalidated only after a successful delete, so a failed delete
                ' leaves cached data as it was.
                FENSALIXDataCache.InvalidateCacheForDataSource(configuredTask, True)
            Catch ex As Exception
                ' A task still referenced by a queued task row makes the delete hit this foreign
                ' key. The match depends on the exact server message text. Returning here skips
                ' the sound, the row removal and the reload.
                If ex.Message.Contains("The DELETE statement conflicted with the REFERENCE constraint ""FK__FENSALIX_Task_QueuedTask__ConfiguredTaskID""") = True Then
                    FENSALIXMessagePresentation.ShowMessage("Cannot delete the task as it is currently being queued for execution.", "Deleting Not Allowed", CallingControl.FindForm, CallingControl)
                    Return
                Else
                    ' Any other failure is wrapped with table context and rethrown to the caller.
                    Throw CCCSQLErrorFormatter.CreateMeaningfulException(ex, configuredTask, Nothing, Nothing)
                End If
            End Try
            FENSALIXSoundPlayer.PlayDeleteSound()

            Try
                Me.Table.Rows.Remove(rowToDelete)
            Catch ex As Exception
                ' Don't worry about it.  Should happen already because of datacache invalidation forcing reload of the table
            End Try

            'Only needed if we have some active selected rows
            'We can't check for hard binding here because all derived classes don't catch all instances of select
            Me.Grid.ReloadListToShowChangedData()
        End If
    End Sub

    ''' <summary>
    ''' Deletes every selected row inside a single transaction scope, so Complete is reached only
    ''' after all deletes have succeeded.
    ''' </summary>
    Protected Overrides Sub DeleteMultipleRecords(ByVal CallingControl As Control)
        Dim rowsToDelete As FENSALIXDataRow() = Me.Grid.SelectedRows
        Dim configuredTask As FENSALIX_Task_ConfiguredTaskDataTable = CType(Me.Table, FENSALIX_Task_ConfiguredTaskDataTable)

        Dim delimitedTablename As String = Me.Table.DataSourceDefinition.DataSourceRow.Caption

        ' Prompt user to delete
        If PromptUserToConfirmDelete(delimitedTablename, rowsToDelete.Length, True, "", CallingControl, rowsToDelete) Then
            Try
                Using transactionScope As New FENSALIXTransactionScope
                    ' The typed loop variable casts each selected row, which throws for any row
                    ' that is not a configured task row.
                    For Each rowToDelete As FENSALIX_Task_ConfiguredTaskRow In rowsToDelete
                        configuredTask.TableAdapter.DeleteConfiguredTaskData(rowToDelete.ConfiguredTaskID.GetValueOrDefault, True, rowToDelete)
                    Next
                    ' An exception from any delete skips Complete, so the scope is disposed
                    ' without being completed.
                    transactionScope.Complete()
                    FENSALIXDataCache.InvalidateCacheForDataSource(configuredTask, True)
                End Using
            Catch ex As Exception
                ' The conflicting row cannot be identified from the message, so the text refers to
                ' "one of the selected tasks".
                If ex.Message.Contains("The DELETE statement conflicted with the REFERENCE constraint ""FK__FENSALIX_Task_QueuedTask__ConfiguredTaskID""") = True Then
                    FENSALIXMessagePresentation.ShowMessage("Cannot delete one of the selected tasks as it is currently being queued for execution.", "Deleting Not Allowed", CallingControl.FindForm, CallingControl)
                    Return
                Else
                    Throw CCCSQLErrorFormatter.CreateMeaningfulException(ex, configuredTask, Nothing, Nothing)
                End If
            End Try
            FENSALIXSoundPlayer.PlayDeleteSound()
            Try
                ' Removal errors are swallowed by the catch below; a failure partway stops the
                ' loop for the remaining rows.
                For Each rowToDelete As DataRow In rowsToDelete
                    Me.Table.Rows.Remove(rowToDelete)
                Next
            Catch ex As Exception
                ' Don't worry about it.  Should happen already because of datacache invalidation forcing reload of the table
            End Try

            ' Refresh the list to show the changes  - only needed if we had some active selected rows
            ' We can't check for hard binding here because all derived classes don't catch all instances of select() 
            Me.Grid.ReloadListToShowChangedData()
        End If
    End Sub

End Class

''' <summary>
''' Writes the full configured task dataset of each selected row to an XML file: one chosen file for
''' a single row, or one file per row in a chosen folder.
''' </summary>
Public Class FENSALIXExportConfiguredTaskDefinitionCommand
    Inherits CCCbaseGridCommand

    Public Sub New()
        Me.New("Export the Definitions of the Selected Configured Task(s) to a file")
    End Sub

    Public Sub New(ByVal CommandDescription As String)
        MyBase.New()
        ' Ctrl+Alt+E is the shortcut key.
        SetProperties("Export...", CommandDescription, BrivaBexResourcesLibrary.Export, New Keys() {Keys.Control Or Keys.Alt Or Keys.E})
    End Sub

    ''' <summary>
    ''' Enabled only when visible, with a grid that has a selection and no fixed task among the
    ''' selected rows.
    ''' </summary>
    Public Overrides Function GetIsEnabled() As Boolean
        Dim isEnabledFlag As Boolean = MyBase.GetIsEnabled()
        If IsVisible Then
            ' And and AndAlso share precedence and evaluate left to right, so a null Grid stops
            ' evaluation before any Grid member is read.
            isEnabledFlag = isEnabledFlag And Me.Grid IsNot Nothing _
                    AndAlso (Me.Grid.IsSingleRecordSelected OrElse Me.Grid.AreMultipleRecordsSelected) _
                    AndAlso Me.Grid.SelectedRow IsNot Nothing
        Else
            isEnabledFlag = False
        End If

        If Me.Grid.AreMultipleRecordsSelected Then
            ' The flag is combined with And, so once it is False it stays False; for example,
            ' three selected rows with one IsFixed True give False. A null IsFixed counts as not
            ' fixed.
            For Each configuredTask As FENSALIX_Task_ConfiguredTaskRow In Me.Grid.SelectedRows
                isEnabledFlag = isEnabledFlag And Not configuredTask.IsFixed.GetValueOrDefault
            Next
        ElseIf Me.Grid.IsSingleRecordSelected Then
            isEnabledFlag = isEnabledFlag And Me.Grid.SelectedRow IsNot Nothing AndAlso Not DirectCast(Me.Grid.SelectedRow, FENSALIX_Task_ConfiguredTaskRow).IsFixed.GetValueOrDefault
        Else
            isEnabledFlag = False
        End If
        Return isEnabledFlag
    End Function

    ''' <summary>
    ''' Looks up the full dataset by the selected row's ConfiguredTaskID column; it returns Nothing
    ''' when no row is selected, and the lookup itself may also return Nothing.
    ''' </summary>
    Public ReadOnly Property SelectedConfiguredTask As FENSALIXConfiguredTaskDataSet
        Get
            If Me.Grid.SelectedRow Is Nothing Then
                Return Nothing
            End If
            ' The column value is cast straight to Guid, so a DBNull value would throw here.
            Dim ConfiguredTaskid = CType(DirectCast(Me.Grid.SelectedRow, DataRow)("ConfiguredTaskID"), Guid)
            Return FENSALIXMetaData.FindConfiguredTask(ConfiguredTaskid, Nothing)
        End Get
    End Property

    Protected Overrides Sub ExecuteCore(ByVal ctl As Control)
        If Me.Grid.IsSingleRecordSelected Then
            ' Export a single configured task
            Dim configuredTask As FENSALIXConfiguredTaskDataSet = Me.SelectedConfiguredTask
            ' Stops with a check failure if the lookup found no dataset for the ID.
            FENSALIXCheck.CheckNotNothing(configuredTask, "Configured Task DataSet")

            Dim dialog As New SaveFileDialog()
            dialog.Title = "Please select a file path to export Configured Task to..."
            ' The suggested name is the first task row's Description, with the characters from
            ' Path.GetInvalidFileNameChars passed to RemoveCharactersFromString, plus the
            ' .ccctsk.xml suffix.
            dialog.FileName = FENSALIXStringLibrary.RemoveCharactersFromString(Path.GetInvalidFileNameChars, DirectCast(configuredTask.Task(0),  FENSALIX_Task_ConfiguredTaskRow).Description) & ".ccctsk.xml"
            dialog.DefaultExt = "ccctsk.xml"
            dialog.Filter = "Configured Task Definition (*.ccctsk.xml)|*.ccctsk.xml"
            If dialog.ShowDialog() = Windows.Forms.DialogResult.OK Then
                Try
                    ' Only IOException is caught and shown; other exceptions from WriteXml
                    ' propagate.
                    configuredTask.WriteXml(dialog.FileName)
                    FENSALIXMessagePresentation.ShowMessage("Exported Configured Task to '" & dialog.FileName & "'", "Export success", ctl.FindForm(), ctl, MessageIconType.InfoMessage, MessageType.FadingMessage)
                Catch ex As IO.IOException
                    FENSALIXMessagePresentation.ShowExceptionMessage(ex, ctl.FindForm(), ctl)
                End Try
            End If
        ElseIf Me.Grid.AreMultipleRecordsSelected Then
            ' Export multiple configured tasks
            Dim dialog As New System.Windows.Forms.FolderBrowserDialog()
            ' Files are named from each task's Description, so two tasks with the same cleaned
            ' name get the same path in the folder.
            dialog.Description = "Please select a folder to export Configured Tasks to..."
            If dialog.ShowDialog = Windows.Forms.DialogResult.OK Then
                Dim fileName As String = ""
                For Each row As FENSALIXDataRow In Me.Grid.SelectedRows
                    Dim configuredTask As FENSALIXConfiguredTaskDataSet = FENSALIXMetaData.FindConfiguredTask(CType(DirectCast(row, DataRow)("ConfiguredTaskID"), Guid), Nothing)
                    FENSALIXCheck.CheckNotNothing(configuredTask, "Configured Task DataSet")

                    fileName = Path.Combine(dialog.SelectedPath, (FENSALIXStringLibrary.RemoveCharactersFromString(Path.GetInvalidFileNameChars, DirectCast(configuredTask.Task(0), FENSALIX_Task_ConfiguredTaskRow).Description) & ".ccctsk.xml"))
                    ' An IOException for one file is shown and the loop continues with the next
                    ' row.
                    Try
                        configuredTask.WriteXml(fileName)
                    Catch ex As IO.IOException
                        FENSALIXMessagePresentation.ShowExceptionMessage(ex, ctl.FindForm(), ctl)
                    End Try
                Next
                ' The count in the message is the number of selected rows.
                FENSALIXMessagePresentation.ShowMessage("Exported " & Me.Grid.SelectedRows.Length.ToString & " Configured Task(s) to:" & vbCrLf & dialog.SelectedPath, "Export success", ctl.FindForm(), ctl, MessageIconType.InfoMessage, MessageType.FadingMessage)
            End If
        End If
    End Sub
End Class

''' <summary>
''' Reads one or more .ccctsk.xml files into configured task datasets and saves each one, resolving
''' name conflicts with a user choice.
''' </summary>
Public Class FENSALIXImportConfiguredTaskDefinitionCommand
    Inherits CCCbaseGridCommand

    ''' <summary>
    ''' Holds the caption of the last button chosen; a value ending in "All" stops further prompts
    ''' for the rest of the run.
    ''' </summary>
    Private m_strImportAction As String = ""            ' User answers Replace/New/Cancel the first time we have a name conflict, then save the action here in case he chooses 'replace all'

    Public Sub New()
        Me.New("Import a Configured Task Definition")
    End Sub

    Public Sub New(ByVal CommandDescription As String)
        MyBase.New()
        SetProperties("Import...", CommandDescription, BrivaBexResourcesLibrary.Import, New Keys() {Keys.Control Or Keys.Alt Or Keys.I})
    End Sub

    Protected Overrides Sub ExecuteCore(ByVal ctl As Control)
        ' The import runs inside a named execution context, and the grid reload happens before
        ' that context is disposed.
        Using New FENSALIXExecutionContext("Importccctsk")
            ImportConfiguredTaskDefinition(ctl)
            Me.Grid.ReloadListToShowChangedData()
        End Using
    End Sub

    Protected Overridable Sub ImportConfiguredTaskDefinition(ByVal ctl As Control)
        Dim dialog As New OpenFileDialog
        dialog.AddExtension = True
        dialog.DefaultExt = "xml"
        dialog.Filter = "Configured Task Definition (*.ccctsk.xml)|*.ccctsk.xml"
        dialog.Title = "Import Configured Task Definition..."
        dialog.Multiselect = True
        ' Reset for every run, so a "Replace All" answer from an earlier import does not carry
        ' over.
        m_strImportAction = ""

        ' Collects the ID returned for each saved file.
        Dim configuredTaskToOpenOn As New List(Of Guid)

        If dialog.ShowDialog = Windows.Forms.DialogResult.OK Then
            Dim FileName As String = ""

            Try
                For Each FileName In dialog.FileNames
                    ' Each file gets a fresh dataset from the object factory before ReadXml fills
                    ' it.
                    Dim ConfiguredTaskDefinition As FENSALIXConfiguredTaskDataSet = FENSALIXObjectFactory.CreateObject(Of FENSALIXConfiguredTaskDataSet)(Me)
                    ConfiguredTaskDefinition.ReadXml(FileName)

                    Dim ConfiguredTaskID As Nullable(Of Guid)

                    ' Attempt to save the Configured Task
                    Using transactionScope As New FENSALIXTransactionScope
                        ' Each file is saved inside its own transaction scope, so files saved
                        ' earlier are not part of a later file's scope.
                        ConfiguredTaskID = SaveConfiguredTaskFile(ConfiguredTaskDefinition)
                        transactionScope.Complete()
                    End Using

                    ' Remember ID if we actually saved it, and if not, stop the import
                    If ConfiguredTaskID.HasValue = False Then Return
                    ' A Nothing ID (the user chose Cancel) has already exited the whole import
                    ' above, so no success message is shown; files saved before it stay saved.
                    configuredTaskToOpenOn.Add(ConfiguredTaskID.Value)
                    ' Uses the dataset's current ID, which is the new ID if one was reassigned
                    ' during the save.
                    FENSALIXJanusGridExLibrary.FindRow(DirectCast(Me.Grid, FENSALIXWinDataGrid).DataGrid, "ConfiguredTaskID", ConfiguredTaskDefinition.Task(0).ConfiguredTaskID)
                Next

                ' The count is the number of files picked in the dialog.
                FENSALIXMessagePresentation.ShowMessage(dialog.FileNames.Length & " Configured Task(s) successfully imported.", "Successfully Imported", ctl.FindForm(), ctl, MessageIconType.InfoMessage, MessageType.FadingMessage)
            Catch ex As System.IO.IOException
                ' An IOException is rethrown unchanged; any other error becomes a message naming
                ' the file being processed, since FileName is the loop variable.
                Throw
            Catch ex As Exception
                Dim extraMessage As String = ""
                ' The stored action is the last answer given, so a failure after a Replace choice
                ' gets the extra explanation.
                Select Case Me.ImportAction
                    Case "Replace", "Replace All"
                        extraMessage = " because the existing Configured Task could not be replaced/deleted"
                    Case Else
                        extraMessage = ""
                End Select
                FENSALIXMessagePresentation.ShowMessage(String.Format("The Configured Task '{0}' could not be imported{1}:" & vbCrLf & vbCrLf & "{2}", FileName, extraMessage, ex.Message), "Import Error", ctl.FindForm(), ctl, MessageIconType.ErrorMessage)
            End Try
        End If
    End Sub

    Private ReadOnly Property ImportAction() As String
        Get
            Return m_strImportAction
        End Get
    End Property

    ''' <summary>
    ''' Returns the saved task's ID, or Nothing when the user cancels. On a conflict it renames the
    ''' task, deletes the existing task, or stops, and it regenerates IDs that already exist before
    ''' saving.
    ''' </summary>
    Protected Overridable Function SaveConfiguredTaskFile(ByVal ConfiguredTaskDefinition As FENSALIXConfiguredTaskDataSet) As Nullable(Of Guid)
        Try
            ' Required fields are filled in first, so the checks below and Save see a complete
            ' first task row.
            ConfiguredTaskDefinition.EnsureRequiredFieldsAreFilledIn()

            ' Check whether the Configured Task we want to save is already in the system or not
            Dim taskWithTheSameTitle As FENSALIXConfiguredTaskDataSet = FENSALIXMetaData.FindConfiguredTask(ConfiguredTaskDefinition.Task(0).Description, Nothing)

            ' The conflict is found by matching the Description (the title), not the ID.
            If taskWithTheSameTitle IsNot Nothing Then
                ' Kept before the prompt so the Replace branches can delete the existing task by
                ' its ID.
                Dim existingConfiguredTaskID As Guid = taskWithTheSameTitle.Task(0).ConfiguredTaskID.Value

                ' Show choice dialog when it's a duplicate of a task ID and we haven't shown the dialog yet or chose 'apply to all' the previous time
                If ImportAction = "" OrElse Not ImportAction.EndsWith("All") Then
                    ' Shown when there is no answer yet or the last answer did not end in "All".
                    ' Only "Replace All" suppresses later prompts, while "Replace", "New" and
                    ' "Cancel" ask again on the next conflict.
                    Dim bOpt As FENSALIXButtonOption = FENSALIXMessagePresentation.ShowAskCustomQuestion( _
                        String.Format("A Configured Task with the name ""{0}"" already exists." & vbCrLf & vbCrLf & _
                            "Please select an option:" & vbCrLf & _
                            " - Replace: Replace the existing Configured Task (Delete the existing Configured Task)", ConfiguredTaskDefinition.Task(0).Description) & vbCrLf & _
                            " - New: Import the Configured Task as a New Task", _
                        "Configured Task Exists", Nothing, Nothing, _
                        New FENSALIXButtonOption("Replace", "Replace the Configured Task"), _
                        New FENSALIXButtonOption("Replace All", "For all duplicates, Replace the Configured Task"), _
                        New FENSALIXButtonOption("New", "Import as a new Configured Task with text 'imported' added to the name"), _
                        New FENSALIXButtonOption("Cancel", "Abort the import process"), Nothing)

                    ' The button caption itself is the stored action that the Select Case below
                    ' matches against.
                    Me.m_strImportAction = bOpt.Caption
                End If

                ' Process the final result
                Select Case Me.m_strImportAction
                    ' Appends " (Imported <today>)" to the name, with slashes in the date text
                    ' turned into dashes; the date format follows the CStr conversion.
                    Case "New"
                        ' When import as a new task is needed, make sure the name doesn't get too long and add the date to the end
                        Dim strDescription As String = ConfiguredTaskDefinition.Task(0).Description
                        Dim strToday As String = CStr(FENSALIXDateTimeLibrary.Today)
                        strToday = strToday.Replace("/", "-")
                        Dim strTryDescription As String = strDescription & " (Imported " & strToday & ")"
                        ' If the result is too long, the original name is cut so the name plus
                        ' suffix fits exactly. Example: MaxLength 50, a 22-character suffix and a
                        ' 40-character name give 62, so the first 28 characters are kept and the
                        ' result has 50.
                        If Len(strTryDescription) > ConfiguredTaskDefinition.Task.DescriptionColumn.MaxLength Then
                            Dim iReduceSize As Integer = Len(" (Imported " & strToday & ")")
                            strDescription = strDescription.Substring(0, ConfiguredTaskDefinition.Task.DescriptionColumn.MaxLength - iReduceSize)    ' Leave enough room for the parentheses
                            strTryDescription = strDescription & " (Imported " & strToday & ")"
                        End If
                        ConfiguredTaskDefinition.Task(0).Description = strTryDescription
                        ' Marks the dataset as imported as new in addition to the changed name.
                        ConfiguredTaskDefinition.IsTaskImportedAsNew = True

                    ' The existing task is deleted before the save, within the caller's
                    ' transaction scope for this file.
                    Case "Replace", "Replace All"
                        ' Delete existing Configured Task
                        ConfiguredTaskDefinition.Task.TableAdapter.DeleteConfiguredTaskData(existingConfiguredTaskID, True, Nothing)

                    ' Returning Nothing is the only path that makes the caller stop the import
                    ' without an error.
                    Case "Cancel"
                        ' Stop when cancelled
                        Return Nothing
                End Select
            End If

            ' If the Configured Task ID already exists, let's change it
            If FENSALIXMetaData.FindConfiguredTask(ConfiguredTaskDefinition.Task(0).ConfiguredTaskID.Value, Nothing) IsNot Nothing Then
                ' Needed when the file's ID is already in use, for example after "New" or when
                ' re-importing a task exported from this system; otherwise the save would reuse
                ' that key.
                AssignNewConfiguredTaskIDToConfiguredTask(ConfiguredTaskDefinition)
            End If

            ' Saves the whole dataset, including the task steps.
            ConfiguredTaskDefinition.Save()

            ' Returns the ID in the dataset at this point, which is the new one if it was
            ' reassigned.
            Return ConfiguredTaskDefinition.Task(0).ConfiguredTaskID.Value
        Catch ex As Exception
            ' Any failure, including one from the delete or from Save, is wrapped with the task
            ' table's context; the caller shows it as an import error.
            Throw CCCSQLErrorFormatter.CreateMeaningfulException(ex, ConfiguredTaskDefinition.Task, Nothing, Nothing)
        End Try
    End Function

    ''' <summary>
    ''' Generates one new task ID and writes it to the first task row and to every step row's
    ''' ConfiguredTaskID. Each step also gets its own new step ID, so none of the step keys clash
    ''' with existing rows. Only the task row and the step rows are changed.
    ''' </summary>
    Protected Sub AssignNewConfiguredTaskIDToConfiguredTask(ByVal dstConfiguredTaskToUpdate As FENSALIXConfiguredTaskDataSet)
        Dim ConfiguredTaskID As Guid = Guid.NewGuid()

        With dstConfiguredTaskToUpdate
            ' Assign a new ID to the Task
            .Task(0).ConfiguredTaskID = ConfiguredTaskID

            ' Assign a new ID to the Task's steps
            For Each ConfiguredTaskStepRow As FENSALIX_Task_ConfiguredTask_StepRow In .TaskStep.Rows
                ConfiguredTaskStepRow.ConfiguredTaskID = ConfiguredTaskID
                ConfiguredTaskStepRow.ConfiguredTaskStepID = Guid.NewGuid   ' Step also needs a new ID
            Next
        End With
    End Sub

End Class
