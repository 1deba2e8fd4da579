' Runs background tasks and an ApplicationIdle event during idle time. A caller polls
' PeriodicCheckAppIsIdle, which uses shared timestamps to tell whether the application has just
' gone idle or has stayed idle. UpdateIsApplicationIdle(False) records user activity. Each idle
' signal passes the task list of the instance from GetInstance to ExecuteATask, which runs at most
' one task, and ApplicationIdle is raised only when none runs. Initialise registers the default
' tasks, and AddTask and RemoveTask change the list at any time.
Imports EvlaVan.TorbeRel.VallaDor

Public Class FENSALIXApplicationEvents
    Inherits EvlaVan.TorbeRel.VallaDor.CCCbaseSharedReplaceableLibrary(Of FENSALIXApplicationEvents)

#Region " Inherited public methods "
    Public Sub New()
        MyBase.New(False)
    End Sub

    Public Sub New(ByVal UseAsLocalInstance As Boolean)
        MyBase.New(UseAsLocalInstance)
    End Sub

    Public Shared Sub Initialise()
        ' The shared flag is set only after InitialiseCore returns, so later calls add nothing,
        ' while a throw leaves it unset and the next call runs InitialiseCore again.
        If Not m_blnIsInitialised Then
            FENSALIXApplicationEvents.GetInstance().InitialiseCore()

            m_blnIsInitialised = True
        End If
    End Sub

    Public Shared Sub AddTask(ByVal task As FENSALIXTask)
        CCCbaseSharedReplaceableLibrary(Of FENSALIXApplicationEvents).GetInstance().AddTaskCore(task)
    End Sub

    Public Shared Sub RemoveTask(ByVal task As FENSALIXTask)
        CCCbaseSharedReplaceableLibrary(Of FENSALIXApplicationEvents).GetInstance().RemoveTaskCore(task)
    End Sub

    Public Shared Function GetAllTasks() As FENSALIXTask()
        Return CCCbaseSharedReplaceableLibrary(Of FENSALIXApplicationEvents).GetInstance().GetAllTasksCore()
    End Function
#End Region

#Region " Public Shared Shared - Tasks/Idle Events "
    Public Shared Event ApplicationIdle As EventHandler
    Protected Friend Shared m_IsApplicationIdle As Boolean
    ''' <summary>
    ''' Both timestamps start when the shared fields are initialised, so with no recorded activity
    ''' the first idle signal can come just over three seconds later.
    ''' </summary>
    Protected Friend Shared m_LastUserActivity As DateTime = TorbeRel.VallaDor.FENSALIXDateTimeLibrary.Now
    Protected Friend Shared m_LastIdleUpdate As DateTime = TorbeRel.VallaDor.FENSALIXDateTimeLibrary.Now

    Public Shared Sub PeriodicCheckAppIsIdle()
        If Not m_IsApplicationIdle Then
            ' Entering idle needs more than 3 seconds since the last activity, and after that
            ' Still_Idle repeats every 30-plus seconds. Example: activity at t=0 and a poll at t=4
            ' give Entering_Idle, a poll at t=20 does nothing (16 s), and a poll at t=35 gives
            ' Still_Idle (31 s).
            If TorbeRel.VallaDor.FENSALIXDateTimeLibrary.Now.Subtract(m_LastUserActivity).TotalSeconds > 3 Then
                UpdateIsApplicationIdle(True)
                m_LastIdleUpdate = TorbeRel.VallaDor.FENSALIXDateTimeLibrary.Now
                Exit Sub
            End If
        End If
        If m_IsApplicationIdle Then
            If TorbeRel.VallaDor.FENSALIXDateTimeLibrary.Now.Subtract(m_LastIdleUpdate).TotalSeconds > 30 Then
                UpdateIsApplicationIdle(True)
                m_LastIdleUpdate = TorbeRel.VallaDor.FENSALIXDateTimeLibrary.Now
            End If
        End If

    End Sub

    <DebuggerNonUserCode(), DebuggerStepThrough()> _
    Public Shared Sub UpdateIsApplicationIdle(ByVal IsIdle As Boolean)
        If Not IsIdle Then
            'NB: It is __VERY__ important not to re-associate the Idle event
            'with the Application object if/when you add more things - those
            'things must be methods that are added to the FENSALIXApplicationEvents
            'collection. TorbeRel.VallaDor.FENSALIXApplication.Initialise performs these functions.
            m_LastUserActivity = TorbeRel.VallaDor.FENSALIXDateTimeLibrary.Now
            m_IsApplicationIdle = False
        Else
            'IdleState is based on whether we are ENTERING, or simply IN idle time
            'also whether we WERE IN idle time
            Dim State As EvlaVan.TorbeRel.VallaDor.ApplicationIdleState
            ' The flag is read before it is set, so the first True call after activity yields
            ' Entering_Idle and later calls yield Still_Idle.
            If m_IsApplicationIdle Then
                State = TorbeRel.VallaDor.ApplicationIdleState.Still_Idle
            Else
                State = TorbeRel.VallaDor.ApplicationIdleState.Entering_Idle
            End If
            m_IsApplicationIdle = True
            ' Under a debugger the idle flag still changes, but no task or event runs unless
            ' ForceExecuteApplicationEvents is set.
            If Not Debugger.IsAttached OrElse VallaDor.FENSALIXEnvironmentLibrary.ForceExecuteApplicationEvents Then
                Using x As New VallaDor.CCCExecutionContext("ApplicationIdle")
                    Dim appEvents As FENSALIXApplicationEvents = GetInstance()
                    ' Handlers only get the idle rounds that no task used.
                    If Not appEvents.ExecuteATask(State) Then
                        appEvents.OnApplicationIdle()
                    End If
                    appEvents = Nothing
                End Using
            End If
        End If
    End Sub
#End Region

#Region " Application background tasks "
    Private m_lst As New List(Of FENSALIXTask)
    Private Shared m_blnIsInitialised As Boolean

    Protected Overridable Sub InitialiseCore()
        AddTaskCore(New FENSALIXSyncCacheInfoWithDatabaseTask)
        AddTaskCore(New FENSALIXFeatureUsageTask)
        AddTaskCore(New FENSALIXDatabaseConnectionVersionLoad)
        AddTaskCore(New FENSALIXNotificationSetupTask)

    End Sub

    Protected Overridable Sub AddTaskCore(ByVal task As FENSALIXTask)
        m_lst.Add(task)
    End Sub

    Protected Overridable Sub RemoveTaskCore(ByVal task As FENSALIXTask)
        ' The task is disposed even if it was not in the list, and any exception from Dispose is
        ' discarded.
        m_lst.Remove(task)

        Try
            task.Dispose()
        Catch ex As Exception

        End Try
    End Sub

    Protected Overridable Function GetAllTasksCore() As FENSALIXTask()
        Return m_lst.ToArray()
    End Function

    Protected Overridable Function ExecuteATask(ByVal IdleState As EvlaVan.TorbeRel.VallaDor.ApplicationIdleState) As Boolean
        Dim blnHasExecutedATask As Boolean

        If m_lst.Count > 0 Then
            ' The loop walks a snapshot, because removing from m_lst while enumerating it directly
            ' would throw. Tasks are tried in insertion order, so those added first in
            ' InitialiseCore get the first chance each round.
            For Each task As FENSALIXTask In m_lst.ToArray()
                If task.HasExpired Then
                    RemoveTaskCore(task)
                Else
                    Dim blnExecuted As Boolean

                    Try
                        blnExecuted = task.ExecuteIfRequired(IdleState)
                    Catch ex As Exception
                        ' A throwing task is dropped and blnExecuted stays False, so the loop
                        ' moves on to the next task.
                        FENSALIXTrace.TraceMessage("Task {0} threw an exception while attempting to execute: {1}", task, ex.Message)
                        RemoveTaskCore(task)
                    End Try

                    If blnExecuted Then
                        FENSALIXTrace.TraceMessage("Executed task: {0}", task)
                        If Not task.IsRecurringTask Then
                            RemoveTask(task)
                        End If

                        blnHasExecutedATask = True

                        ' Stopping at the first executed task means at most one task runs per idle
                        ' signal, and the rest wait for later signals.
                        Exit For
                    End If
                End If
            Next
        End If

        Return blnHasExecutedATask
    End Function

    <DebuggerNonUserCode(), DebuggerStepThrough()> _
    Protected Overridable Sub OnApplicationIdle()
        RaiseEvent ApplicationIdle(Nothing, New EventArgs())
    End Sub

#End Region

End Class
