Imports System.Text
Imports EvlaVan.TorbeRel.VallaDor

''' <summary>
''' Base class to share code between the enable/disable tasks grid commands
''' </summary>
''' <remarks></remarks>
Public MustInherit Class FENSALIXTaskManager_ConfiguredTask_BaseEnableDisableSelectedTasksCommand
    Inherits CCCbaseGridCommand

#Region " Constructors "

    ''' <summary>
    ''' Constructor for basic enableddisabled tasks
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub New()
        MyBase.New()

        Dim ThisMenuCaption As String
        Dim ThisDescription As String

        ' ShouldEnableTasks is read while the base constructor runs, before any derived
        ' constructor code. An override must therefore not depend on instance state set by the
        ' derived class.
        If ShouldEnableTasks Then
            ThisMenuCaption = "Enable Selected Tasks..."
            ThisDescription = "Will enable any disabled tasks - Only affects the currently selected tasks"
        Else
            ThisMenuCaption = "Disable Selected Tasks..."
            ThisDescription = "Will disable any enabled tasks - Only affects the currently selected tasks"
        End If

        ' No shortcut keys are given to either command; an empty array is passed.
        SetProperties(ThisMenuCaption _
                     , ThisDescription _
                     , Nothing _
                     , New System.Windows.Forms.Keys() {})

    End Sub

#End Region

#Region " Public Overrides Function GetIsEnabled() As Boolean "
    ''' <summary>
    ''' Only enabled if the user has select multiple records/at least one record
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Overrides Function GetIsEnabled() As Boolean

        ' Enabled only with one or more records selected. With none selected, the base check
        ' is not consulted.
        If (Not Grid.AreMultipleRecordsSelected) AndAlso (Not Grid.IsSingleRecordSelected) Then
            Return False
        End If

        Return MyBase.GetIsEnabled
    End Function
#End Region

#Region " ExecuteCore Override "
    ''' <summary>
    ''' Loads the selected tasks, enables or disables them (depending on ShouldEnableTasks), saves any changes,
    ''' then reloads the grid and tells the user how many tasks were changed
    ''' </summary>
    ''' <param name="ctl"></param>
    ''' <remarks></remarks>
    Protected Overrides Sub ExecuteCore(ByVal ctl As System.Windows.Forms.Control)
        Dim intTasksChanged As Integer = 0
        Dim strMessageCaption As String

        ' Load, change and save share one transaction. If the save throws, the grid is not
        ' reloaded and no message is shown.
        Using ts As New FENSALIXTransactionScope()
            Dim tasks As FENSALIX_Task_ConfiguredTaskDataTable = FENSALIXObjectFactory.CreateObject(Of FENSALIX_Task_ConfiguredTaskDataTable)(Me)
            Dim view As FENSALIXDataViewDataSet = FENSALIXDataViewDataSet.CreateDataView(tasks)

            ' Only the key and IsEnabled are loaded, so the save can change nothing but the
            ' enabled flag.
            view.Columns.AddPKColumns()
            view.Columns.EnsureColumnIsSelected(False _
                                            , False _
                                            , tasks.IsEnabledColumn)

            ' Single selection is tested first and filters directly on the one ID.
            If Grid.IsSingleRecordSelected Then
                view.Filters.SetColumnFilter(tasks.ConfiguredTaskIDColumn _
                                             , CType(CType(Grid.SelectedRow, DataRow).Item("ConfiguredTaskID"), Guid))
            ElseIf Grid.AreMultipleRecordsSelected Then
                'Must tweak the filter so that View recognises this as asking for a list of ItemIDs
                Dim sbIDList As StringBuilder = New StringBuilder()
                'Convert selected IDs list to a comma delimited string list
                For Each DataRow As FENSALIXDataRow In Grid.SelectedRows
                    If sbIDList.Length > 0 Then sbIDList.Append(",")
                    ' Each ID is wrapped in braces and joined with commas, so two selected
                    ' tasks give "{id1},{id2}". ListOR matches any ID in that string.
                    sbIDList.Append("{").Append(CType(DataRow.Item("ConfiguredTaskID"), Guid).ToString).Append("}")
                Next

                'Tweak the filter operator to ListOR, to filter on the list of IDs
                view.Filters.SetColumnFilter(tasks.ConfiguredTaskIDColumn _
                                            , sbIDList.ToString _
                                            , FilterOperator.OperatorInList)
            End If

            ' Rows that no longer exist are simply absent, so the count can be lower than the
            ' number selected.
            tasks.TableAdapter.Load(tasks, view)

            intTasksChanged = EnableOrDisableTasks(tasks)

            ' The save is skipped when every selected task already had the requested state.
            ' The transaction is still completed.
            If intTasksChanged > 0 Then
                tasks.TableAdapter.Save(tasks)
            End If

            ts.Complete()
        End Using

        Dim strMessage As String = BuildMessageEnabledDisabled(intTasksChanged)

        If ShouldEnableTasks Then
            strMessageCaption = "Task(s) Enabled"
        Else
            strMessageCaption = "Task(s) Disabled"
        End If

        'Update on screen to reflect changed data
        Me.Grid.ReloadListToShowChangedData()

        ' ctl must not be Nothing here, since FindForm is called on it.
        FENSALIXMessagePresentation.ShowMessage(strMessage _
                                             , strMessageCaption _
                                             , ctl.FindForm _
                                             , ctl _
                                             , MessageIconType.InfoMessage _
                                             , MessageType.FadingMessage)

    End Sub

#End Region

#Region " Private Function EnableOrDisableTasks(ByVal Tasks As FENSALIX_Task_ConfiguredTaskDataTable) As Integer "
    ''' <summary>
    ''' Changes each task in the table to true/false(depending on value of ShouldEnableTasks
    ''' </summary>
    ''' <param name="Tasks">The list of FENSALIX_Tasks to either enable or disable depending on value of ShouldEnableTasks</param>
    ''' <returns>The number of tasks actually changed by calling this method (tasks which are already
    ''' in the requested state are not counted). Used to determine whether or not to bother calling save
    ''' (why perform a save if you don't need to?)</returns>
    ''' <remarks></remarks>
    Private Function EnableOrDisableTasks(ByVal Tasks As FENSALIX_Task_ConfiguredTaskDataTable) As Integer
        Dim intNumChanged As Integer = 0
        For Each Task As FENSALIX_Task_ConfiguredTaskRow In Tasks
            If ShouldEnableTasks Then
                ' Only tasks whose flag actually changes are counted. Selecting 5 tasks of
                ' which 2 are already enabled gives 3 when enabling.
                If Not Task.IsEnabled.Value Then
                    Task.IsEnabled = True
                    intNumChanged += 1
                End If
            Else
                If Task.IsEnabled.Value Then
                    Task.IsEnabled = False
                    intNumChanged += 1
                End If
            End If
        Next

        Return intNumChanged

    End Function
#End Region

#Region " Private Function BuildMessageEnabledDisabled(ByVal Count As Integer) As String "
    ''' <summary>
    ''' Builds and returns a user friendly message in the relevant tense and grammar
    ''' to tell the user what happened and how many items were effected
    ''' </summary>
    ''' <param name="Count">The number of Tasks showing the message about</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function BuildMessageEnabledDisabled(ByVal Count As Integer) As String
        Dim strMessage As String

        ' Zero gets its own wording so the user learns why nothing changed.
        If Count = 0 Then

            If ShouldEnableTasks Then
                strMessage = "0 tasks have been enabled as all selected tasks were already enabled"
            Else
                strMessage = "0 tasks have been disabled as all selected tasks were already disabled"
            End If

        Else

            Dim sbMessage As New StringBuilder

            sbMessage.Append(Count)

            ' Example: 1 gives "1 task has been enabled", and 3 gives "3 tasks have been
            ' disabled".
            If Count = 1 Then
                sbMessage.Append(" task has ")
            Else
                sbMessage.Append(" tasks have ")
            End If

            sbMessage.Append("been ")

            If ShouldEnableTasks Then
                sbMessage.Append("enabled")
            Else
                sbMessage.Append("disabled")
            End If

            strMessage = sbMessage.ToString
        End If

        Return strMessage
    End Function

#End Region

#Region " Private Properties "
    ''' <summary>
    ''' Drives the caption, the target IsEnabled value and the message wording. The constructor
    ''' reads it, so it must return a fixed value.
    ''' </summary>
    Protected MustOverride ReadOnly Property ShouldEnableTasks() As Boolean

#End Region

End Class
