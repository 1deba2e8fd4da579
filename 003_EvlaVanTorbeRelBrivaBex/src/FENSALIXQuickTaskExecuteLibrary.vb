Imports EvlaVan.TorbeRel.VallaDor

''' <summary>
''' Library for containing pieces of logic for adding items to the quick execute- task menu
''' </summary>
''' <remarks></remarks>
Public Class FENSALIXQuickTaskExecuteLibrary

#Region " Private Shared Function DoesHavePermission() As Boolean "
    ''' <summary>
    ''' Whether the current user may open the task manager list (required to view and execute tasks from the quick execute menu)
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Shared Function DoesHavePermission() As Boolean
        ' Checks the form-level "Open" right on the task manager list. The quick execute menu
        ' reuses that right, so anyone who may open the list may also queue tasks from this menu.
        Return FENSALIXPermissionsLibrary.DoesUserHavePermission(FENSALIXAuthenticationLibrary.GetCurrentUserName(Nothing) _
                                                            , "FENSALIXTaskManagerList" _
                                                            , "Open" _
                                                            , PermissionObjectType.Screen _
                                                            , True _
                                                            )
    End Function
#End Region

#Region " Private Shared Sub CheckHasPermission() "
    ''' <summary>
    ''' Throws a permission exception if the current user does not have permission
    ''' </summary>
    ''' <remarks></remarks>
    Private Shared Sub CheckHasPermission()
        ' Called again from each click handler because the menu is built once and stays on screen.
        ' A permission lost since the build is caught at click time.
        If Not DoesHavePermission() Then
            Throw New FENSALIXPermissionException("You do not have permission to perform the selected action", Nothing)
        End If
    End Sub
#End Region

#Region " Public Shared Sub AddQuickExecuteTasksToMenu(ByVal MenuItem As System.Windows.Forms.ToolStripMenuItem) "
    ''' <summary>
    ''' Just a shortcut to save calling a method with so many parameters
    ''' </summary>
    ''' <param name="MenuItem"></param>
    ''' <remarks></remarks>
    Public Shared Sub AddQuickExecuteTasksToMenu(ByVal MenuItem As System.Windows.Forms.ToolStripMenuItem)
        ' Defaults to ten manual and ten scheduled entries, both inside the 1 to 25 range checked
        ' by the full overload.
        AddQuickExecuteTasksToMenu(MenuItem, 10, 10)
    End Sub
#End Region

#Region " Public Shared Sub AddQuickExecuteTasksToMenu(ByVal MenuItem As System.Windows.Forms.ToolStripMenuItem, ByVal MaxTaskQuickExecuteManualMenuItems As Integer, ByVal MaxTaskQuickExecuteScheduledMenuItems As Integer) "
    ''' <summary>
    ''' Logic to load and add manual and scheduled tasks to the task menu in the appropriate section
    ''' </summary>
    Public Shared Sub AddQuickExecuteTasksToMenu(ByVal MenuItem As System.Windows.Forms.ToolStripMenuItem, ByVal MaxTaskQuickExecuteManualMenuItems As Integer, ByVal MaxTaskQuickExecuteScheduledMenuItems As Integer)
        ' Arguments are validated before the menu is cleared, so a bad limit leaves the existing
        ' items in place.
        FENSALIXCheck.CheckNotNothing(MenuItem _
                                 , "MenuItem")
        FENSALIXCheck.CheckWithinRange(1, 25, MaxTaskQuickExecuteManualMenuItems _
                                 , "MaxTaskQuickExecuteManualMenuItems")
        FENSALIXCheck.CheckWithinRange(1, 25, MaxTaskQuickExecuteScheduledMenuItems _
                                 , "MaxTaskQuickExecuteScheduledMenuItems")

        'Clear existing items
        MenuItem.DropDownItems.Clear()

        ' Items are cleared before the Try, and the Catch clears them again, so the menu never
        ' shows a half-built list. Enabled keeps whatever value it had before the call.
        Try

            ' Without permission the drop-down stays empty and the parent is disabled. A later
            ' call with permission re-enables it below.
            If DoesHavePermission Then
                'Can do the query
                Dim table As FENSALIX_Task_ConfiguredTaskDataTable = FENSALIXObjectFactory.CreateObject(Of FENSALIX_Task_ConfiguredTaskDataTable)
                Dim view As FENSALIXDataViewDataSet = FENSALIXDataViewDataSet.CreateDataView(table)
                ' Only the primary key and the three columns read below are loaded. ExecuteTask
                ' reloads the full row itself before queueing.
                view.Columns.AddPKColumns()
                view.Columns.EnsureColumnsAreSelected(False _
                                                      , False _
                                                      , New DataColumn() {table.IsEnabledColumn _
                                                                       , table.DescriptionColumn _
                                                                       , table.TriggerTypeIDColumn})

                ' Nothing as the task ID loads every applicable manual and scheduled task in one
                ' query. Both sections below are taken from this single table.
                AddFilterToLoadQuickTasks(table _
                                          , view _
                                          , Nothing)

                ' Each section keeps the first rows up to its limit, so this sort makes the limit
                ' cut off alphabetically by description.
                view.SortOrders.SetColumnSortOrder(SortDirection.Ascending _
                                                      , table.DescriptionColumn)

                table.TableAdapter.Load(table, view)

                'Now add applicable tasks to menu:

                'Manual tasks
                AddQuickExecuteTasks(MenuItem _
                                     , "Manual Tasks" _
                                     , table _
                                     , TaskTriggerType.Manual _
                                     , MaxTaskQuickExecuteManualMenuItems)

                'Scheduled tasks
                AddQuickExecuteTasks(MenuItem _
                                     , "Scheduled Tasks" _
                                     , table _
                                     , TaskTriggerType.Scheduled _
                                     , MaxTaskQuickExecuteScheduledMenuItems)

                'Add view all items to task list feature:

                'Separator
                MenuItem.DropDownItems.Add(New ToolStripSeparator)

                ' A double ampersand shows one literal "&" in a Windows Forms menu. A single one
                ' would mark the next letter as a mnemonic.
                Dim ViewAllScheduledAndManualTasksMenuItem As System.Windows.Forms.ToolStripItem = MenuItem.DropDownItems.Add("View All Scheduled && Manual Tasks...")

                AddHandler ViewAllScheduledAndManualTasksMenuItem.Click _
                                , AddressOf ViewAllScheduledAndManualTasks_Click

                ' AutoToolTip is turned off so that ToolTipText is shown instead of the item text.
                ViewAllScheduledAndManualTasksMenuItem.AutoToolTip = False
                ViewAllScheduledAndManualTasksMenuItem.ToolTipText = "Shows a list of all manual and scheduled tasks (Useful if not all tasks could be displayed above)"

                'Add a manual refresh button for these- to make it easy to see recently added tasks

                'Separator
                MenuItem.DropDownItems.Add(New ToolStripSeparator)

                ' The rebuild that Refresh triggers clears this item as well. The parameters it
                ' needs are kept on its Tag so that the handler can read them first.
                Dim RefreshMenuItem As System.Windows.Forms.ToolStripItem = MenuItem.DropDownItems.Add("Refresh")

                AddHandler RefreshMenuItem.Click _
                                , AddressOf QuickTaskExecuteRefreshTasks_Click

                'Store the original values on a tag so that we can recall this proc if user clicks to refresh:
                RefreshMenuItem.Tag = New FENSALIXAddQuickExecuteTasksToMenuParameters() With {.MenuItem = MenuItem _
                                                                        , .MaxTaskQuickExecuteManualMenuItems = MaxTaskQuickExecuteManualMenuItems _
                                                                        , .MaxTaskQuickExecuteScheduledMenuItems = MaxTaskQuickExecuteScheduledMenuItems _
                                                                        }

                RefreshMenuItem.AutoToolTip = False

                RefreshMenuItem.ToolTipText = "Refresh the list of manual and scheduled tasks" 'To show them all

                ' Set explicitly because an earlier call without permission may have disabled the
                ' menu.
                MenuItem.Enabled = True

            Else
                'Don't enable the menu item
                MenuItem.Enabled = False

            End If

        Catch ex As Exception
            'Must clear items if we hit an error, to undo anything that was done partially before error:
            MenuItem.DropDownItems.Clear()
            ' Throw keeps the original stack trace. Callers, including the Refresh handler, decide
            ' how to report the error.
            Throw
        End Try
    End Sub
#End Region

#Region " Class FENSALIXAddQuickExecuteTasksToMenuParameters "
    ''' <summary>
    ''' Basic class to store a set of parameters for calling AddQuickExecuteTasksToMenu(..). An object of this type is
    ''' directly stored as the tag on the Refresh menu item, so the refresh proc can simply call the orginal without
    ''' worrying about providing the original parameters again
    ''' </summary>
    ''' <remarks></remarks>
    Private Class FENSALIXAddQuickExecuteTasksToMenuParameters

        ''' <summary>
        ''' The parent menu that gets rebuilt, not the Refresh item itself.
        ''' </summary>
        Public Property MenuItem As System.Windows.Forms.ToolStripMenuItem

        Public Property MaxTaskQuickExecuteManualMenuItems As Integer

        Public Property MaxTaskQuickExecuteScheduledMenuItems As Integer

    End Class
#End Region

#Region " Friend Shared Sub AddFilterToLoadQuickTasks(ByVal Table As FENSALIX_Task_ConfiguredTaskDataTable, ByVal View As FENSALIXDataViewDataSet, ByVal TaskID As Guid?) "
    ''' <summary>
    ''' Adds the filter to View which determines which tasks the quick execute menu is interested in (ie: Manual/Scheduled triggers which are not
    ''' disabled/expired). Can optionally instead filter for a specific task ID (used for ExecuteTask. In that case, still checks that the task
    ''' is not disabled/expired, but makes use of that filter first so that it doesn't load any un-necessary items)
    ''' </summary>
    ''' <param name="Table">The configured tasks data table which the view has been built for</param>
    ''' <param name="View">The view to filter on</param>
    ''' <param name="TaskID">If populated then will add an extra row to the view filters, to only show the task whith the specific ID. Otherwise, we will show all applicable tasks</param>
    ''' <remarks></remarks>
    Friend Shared Sub AddFilterToLoadQuickTasks(ByVal Table As FENSALIX_Task_ConfiguredTaskDataTable, ByVal View As FENSALIXDataViewDataSet, ByVal TaskID As Guid?)
        FENSALIXCheck.CheckNotNothing(Table, "Table")
        FENSALIXCheck.CheckNotNothing(View, "View")

        ' The resulting filter is (trigger Manual or Scheduled) and enabled and (no expiry or
        ' expiry at or after now), plus an ID match when TaskID has a value.
        View.Filters.StartBracketBlock()

        View.Filters.AddRow(LogicAndOr.Or _
                            , Table.TriggerTypeIDColumn _
                            , FilterOperator.OperatorEquals _
                            , CInt(TaskTriggerType.Manual) _
                            , False)

        View.Filters.AddRow(LogicAndOr.Or _
                            , Table.TriggerTypeIDColumn _
                            , FilterOperator.OperatorEquals _
                            , CInt(TaskTriggerType.Scheduled) _
                            , False)

        View.Filters.EndBracketBlock()

        ' Disabled tasks never reach the menu or ExecuteTask.
        View.Filters.AddRow(LogicAndOr.And _
                            , Table.IsEnabledColumn _
                            , FilterOperator.OperatorEquals _
                            , True _
                            , False)

        View.Filters.StartBracketBlock()

        View.Filters.AddRow(LogicAndOr.And _
                            , Table.TaskExpiresColumn _
                            , FilterOperator.OperatorIsBlank _
                            , Nothing _
                            , False)

        ' Expiry is compared with the time the filter is built, and a task expiring at exactly
        ' that moment still qualifies. For ExecuteTask that time is the click, so a task that
        ' expired while the menu was open is refused.
        View.Filters.AddRow(LogicAndOr.Or _
                            , Table.TaskExpiresColumn _
                            , FilterOperator.OperatorGreaterThanOrEquals _
                            , FENSALIXDateTimeLibrary.Now _
                            , False)

        View.Filters.EndBracketBlock()

        ' The ID row is joined with And after the other conditions. A task that exists but is
        ' disabled, expired or of another trigger type therefore still loads no row.
        If TaskID.HasValue Then
            'Only need one specific record
            View.Filters.AddRow(LogicAndOr.And _
                                , Table.ConfiguredTaskIDColumn _
                                , FilterOperator.OperatorEquals _
                                , TaskID.Value _
                                , False)

        End If

    End Sub
#End Region

#Region " Private Shared Sub AddQuickExecuteTasks(ByVal MenuItem As System.Windows.Forms.ToolStripMenuItem, ByVal HeaderCaption As String, ByVal Table As FENSALIX_Task_ConfiguredTaskDataTable, ByVal TriggerType As TaskTriggerType, ByVal MaxTaskCount As Integer) "
    ''' <summary>
    ''' Logic to add a specified type of task to the task menu (Useful for manual and scheduled tasks, to avoid duplicating code for loading both types)
    ''' </summary>
    ''' <param name="MenuItem">Parent menu item to add the tasks under</param>
    ''' <param name="HeaderCaption">Text to provide as the header. The method will add this as a section of menu items using <see cref="System.Windows.Forms.ToolStripMenuItem.DropDownItems"></see></param>
    ''' <param name="Table">Configured tasks loaded up, which contaisn the tasks of interest</param>
    ''' <param name="TriggerType">The task trigger of interest. Only tasks with a trigger type equal to this will be added in this call</param>
    ''' <param name="MaxTaskCount">The maximum number of tasks under one parent menu item to link to. This is done to avoid long lists of items,
    ''' and allow common tasks to be easily accessible (If there are more tasks beyond the maximum, then the user should use the "view all tasks feature)</param>
    ''' <remarks></remarks>
    Private Shared Sub AddQuickExecuteTasks(ByVal MenuItem As System.Windows.Forms.ToolStripMenuItem _
                                            , ByVal HeaderCaption As String _
                                            , ByVal Table As FENSALIX_Task_ConfiguredTaskDataTable _
                                            , ByVal TriggerType As TaskTriggerType _
                                            , ByVal MaxTaskCount As Integer)

        'Add the specific header stuff: (Note: This section of tasks should .Count > 0 as we DoesHavePermission for the load query)
        MenuItem.DropDownItems.Add(HeaderCaption).Enabled = False 'Disable this item, so it acts as a header bar

        ' Counts items actually added. Zero after the loop means this section is empty.
        Dim intCount As Integer = 0

        'Currently, we will not log the execute tasks in the audit file

        'Now add the tasks:

        For Each i As FENSALIX_Task_ConfiguredTaskRow In (From r In Table _
                                                    Where r.TriggerTypeID.Value = TriggerType)


            ' The two leading spaces indent task entries under the disabled header item added
            ' above.
            Dim TaskMenuItem As System.Windows.Forms.ToolStripItem = MenuItem.DropDownItems.Add("  " & i.Description)

            'Storing task ID in tag so that on user clicks we could call
            TaskMenuItem.Tag = i.ConfiguredTaskID.Value

            TaskMenuItem.AutoToolTip = False

            ' The enum name is used, so the tooltip reads "Manual" or "Scheduled".
            TaskMenuItem.ToolTipText = "Click to execute the " & TriggerType.ToString & " task called '" & i.Description & "'"

            'Support selecting an item to execute:
            AddHandler TaskMenuItem.Click _
                , AddressOf TaskMenuItem_Click

            intCount += 1

            ' Checked after adding, so a section holds at most MaxTaskCount tasks. Example: with
            ' 12 manual tasks and a limit of 10, the first 10 by description appear, and the other
            ' 2 are reachable only through the full list.
            If intCount >= MaxTaskCount Then
                'We've reached the menu item limit set by admin for the menu item of this task. 
                'Don't add any more menu items for tasks
                Exit For
            End If

        Next

        ' The placeholder keeps the header from standing alone when the table has no rows of this
        ' trigger type.
        If intCount = 0 Then
            'No tasks for this trigger type
            MenuItem.DropDownItems.Add("  - No Tasks -").Enabled = False
        End If

    End Sub
#End Region

#Region " Private Shared Sub TaskMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) "
    ''' <summary>
    ''' Executes a task that the user has selected from the quick execute menu, if they have permission, and were shown a confirmation message
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Shared Sub TaskMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        'This is only called from appropriately added task menu items (not any other items)
        '(Note: no need to handle selecting Separator, as this does not call click and does not get clicked)
        Dim MenuItem As System.Windows.Forms.ToolStripMenuItem = TryCast(sender, System.Windows.Forms.ToolStripMenuItem)

        ' Errors are shown as a dialog rather than rethrown, because nothing above a menu click
        ' handler would report them.
        Try

            ' Permission is checked again at click time, before the task ID is read.
            CheckHasPermission()

            If MenuItem IsNot Nothing Then
                ' Only task entries carry a Guid on Tag. Header and placeholder items have no
                ' Click handler and no Tag.
                If MenuItem.Tag IsNot Nothing Then
                    'Retrieve task stored on the menu item (Done to avoid storing a grid ref in a global var- may be dodgy)
                    Dim TaskID As Guid = CType(MenuItem.Tag, Guid)

                    ' ExecuteTask reloads the task rather than trusting the menu, which may be
                    ' stale.
                    ExecuteTask(TaskID)

                End If
            End If
        Catch ex As Exception
            FENSALIXMessagePresentation.ShowMessage(ex.Message _
                                               , "Could Not Execute Task" _
                                               , Nothing _
                                               , Nothing _
                                               , MessageIconType.ErrorMessage _
                                               , MessageType.DialogMessage)
        End Try

    End Sub
#End Region

#Region " Private Shared Sub ViewAllScheduledAndManualTasks_Click(ByVal sender As Object, ByVal e As System.EventArgs) "
    ''' <summary>
    ''' Logic to handle "view all scheduled and manual tasks" being selected from the quick execute- task menu
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Shared Sub ViewAllScheduledAndManualTasks_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        'This is reposnible for opening the dialog which shows all schedduled/manual tasks
        Try
            ' The list form needs the same permission as the menu and is opened only after the
            ' check passes.
            CheckHasPermission()

            'Do the show here
            FENSALIXFormOpener.OpenFormMDI(FENSALIXObjectFactory.CreateObject(Of FENSALIXQuickTaskExecuteListForm)())
        Catch ex As Exception
            'show error sensibly
            FENSALIXMessagePresentation.ShowMessage(ex.Message _
                                               , "Could Not View Tasks" _
                                               , Nothing _
                                               , Nothing _
                                               , MessageIconType.ErrorMessage _
                                               , MessageType.DialogMessage)
        End Try
    End Sub
#End Region

#Region " Private Shared Sub QuickTaskExecuteRefreshTasks_Click(ByVal sender As Object, ByVal e As System.EventArgs) "
    ''' <summary>
    ''' Handles Refreshing (reloading) the items in the quick execute- task menu if user clicks on refresh
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Shared Sub QuickTaskExecuteRefreshTasks_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        ' sender is the Refresh item, whose Tag holds the parameters from the last build.
        Dim MenuItem As System.Windows.Forms.ToolStripMenuItem = TryCast(sender, System.Windows.Forms.ToolStripMenuItem)

        Try
            If MenuItem IsNot Nothing Then
                If MenuItem.Tag IsNot Nothing Then
                    ' The parameters are read before the call, because the rebuild clears the
                    ' drop-down that contains this very item.
                    Dim original As FENSALIXAddQuickExecuteTasksToMenuParameters = CType(MenuItem.Tag, FENSALIXAddQuickExecuteTasksToMenuParameters)
                    'Simiply recall the proc with the same values that were originally used to add these items
                    AddQuickExecuteTasksToMenu(original.MenuItem _
                                                , original.MaxTaskQuickExecuteManualMenuItems _
                                                , original.MaxTaskQuickExecuteScheduledMenuItems)
                End If
            End If
        Catch ex As Exception
            ' A failed rebuild has already emptied the drop-down. The user sees this message and
            ' an empty menu until a later refresh succeeds.
            FENSALIXMessagePresentation.ShowMessage(ex.Message _
                                               , "Could Not Refresh Tasks" _
                                               , Nothing _
                                               , Nothing _
                                               , MessageIconType.ErrorMessage _
                                               , MessageType.DialogMessage)
        End Try
    End Sub
#End Region

#Region " Private Shared Sub ExecuteTask(ByVal TaskID As Guid) "
    ''' <summary>
    ''' Executes the task in the DB (To be queued up for the exe to execute).
    ''' Will show a friendly confirm execute- task (Asking the user to confirm with Y or N)
    ''' </summary>
    ''' <param name="TaskID">The ID of the task to execute</param>
    ''' <remarks></remarks>
    Private Shared Sub ExecuteTask(ByVal TaskID As Guid)
        ' Uses its own query rather than the menu's table, so the enabled, expiry and trigger type
        ' rules are applied again at execution time.
        Dim table As FENSALIX_Task_ConfiguredTaskDataTable = FENSALIXObjectFactory.CreateObject(Of FENSALIX_Task_ConfiguredTaskDataTable)
        Dim view As FENSALIXDataViewDataSet = FENSALIXDataViewDataSet.CreateDataView(table)

        'Quick task execute always needs all columns, as of now at least (TaskType, detailID and Description needed when queueing)
        view.Columns.AddAllColumns(False, False)

        AddFilterToLoadQuickTasks(table _
                                  , view _
                                  , TaskID)

        table.TableAdapter.Load(table, view)

        ' Zero rows means the task was removed, disabled or expired, or is not a manual or
        ' scheduled task. Anything other than exactly one row is refused before the user is asked.
        If table.Count <> 1 Then
            'Either does not exist any more, or the record is disabled/expired and should not be exeucted
            Throw New FENSALIXBusinessException("Could not find task with ID, " & TaskID.ToString & ", or the task is not applicable (Disabled, expired or of the wrong type)")
        End If

        'All is well, can simply execute the task now.

        Dim TaskRow As FENSALIX_Task_ConfiguredTaskRow = table(0) 'Should be only one row

        ' Nothing is queued when the user answers no, and no message follows in that case.
        If FENSALIXMessagePresentation.ShowAskQuestion("Really execute the task '" & TaskRow.Description & "'?" _
                                                  , "Confirm Execute Task" _
                                                  , Nothing _
                                                  , Nothing) Then

            ' The message below confirms that the task was queued, not that it has run.
            FENSALIX_Task_QueuedTaskDataTable.AddTaskToQueue(TaskRow)

            'Tell the user
            FENSALIXMessagePresentation.ShowMessage("The task '" & TaskRow.Description & "' has been queued successfully" _
                                               , "Task Queued" _
                                               , Nothing _
                                               , Nothing _
                                               , MessageIconType.InfoMessage _
                                               , MessageType.FadingMessage)
        End If

    End Sub
#End Region

End Class
