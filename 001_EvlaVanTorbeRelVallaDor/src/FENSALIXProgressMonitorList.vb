Option Strict On
Option Explicit On

''' <summary>
''' This is a list of FENSALIXProgressMonitor objects. It holds the current
''' set of tasks that are active at then given moment. Tasks can nest 
''' in a tree of parent and child nodes of variable deptth - but in
''' practice there should be a maximum of 3 levels:
'''     Parent Task
'''         Sub-Task
'''             Sub-Subtask 
''' </summary>
Public Class FENSALIXProgressMonitorList

    ''' <summary>
    ''' Position in this list encodes nesting. The entry just before a task is treated as its
    ''' parent, and the entry just after it as its child.
    ''' </summary>
    Private m_CurrentTasks As New List(Of FENSALIXProgressMonitor)
    Public Event ProgressChanged As EventHandler(Of FENSALIXProgressEventArgs)
    ''' <summary>
    ''' Add a new TOP-LEVEL task. This is also a means of resetting progress
    ''' if your code has been bouncing around between levels.
    ''' </summary>
    ''' <param name="TaskName"></param>
    Public Function Add(TaskName As String, DisplayThisTask As Boolean) As FENSALIXProgressMonitor
        Dim NewTask As New FENSALIXProgressMonitor(TaskName, Me, DisplayThisTask)
        ' Appending puts the new task after every existing entry, so FindParentTask will
        ' return the previous last entry as its parent.
        m_CurrentTasks.Add(NewTask)
        ' Every Add raises ProgressChanged straight away, so the UI shows the new task at its
        ' starting progress.
        OnTaskProgressChanged(Me, New EventArgs)
        Return NewTask
    End Function
    Public Function Add(TaskName As String) As FENSALIXProgressMonitor
        Return Add(TaskName, True)
    End Function
    ''' <summary>
    ''' Remove a new TOP-LEVEL task. 
    '''   1. If there is no parent then FinalProgressPercent is used
    '''   2. Otherwise the parent's progress is used - this basically
    '''      completes the block of work referenced by the child task
    ''' </summary>
    ''' <param name="Task"></param>
    Public Sub Remove(Task As FENSALIXProgressMonitor)
        'If this is a child task, remove progress assigned up to the parent
        Dim ParentTask As FENSALIXProgressMonitor = FindParentTask(Task)
        ' The parent must be looked up before removal, because the lookup depends on the
        ' task's position in the list.
        m_CurrentTasks.Remove(Task)
        'Once done, update the parent task (OR) last known progress to show it is completed.
        If ParentTask IsNot Nothing Then
            ' The parent jumps to its FinalProgressPercent, which marks the child's block of
            ' work as finished.
            ParentTask.UpdateProgress(ParentTask.FinalProgressPercent)
        Else
            ' Keeps the removed top task's progress so GetCurrentProgress still has a value
            ' once the list is empty.
            LastKnownProgress = Task.GetProgressPercentIncludingChildTasks()
        End If
    End Sub
    Public Property LastKnownProgress As Byte = 0


    ''' <summary>
    ''' Each task only knows its own progress. This method walks over the task
    ''' list and shows you how far the most advanced task has gone. If multiple
    ''' TOP-LEVEL tasks exist, they could be running in parallel so the most
    ''' advanced task is used.
    ''' </summary>
    ''' <returns></returns>
    Public Function GetCurrentProgress() As Byte
        If m_CurrentTasks.Count > 0 Then
            ' Only the first entry is read. Its figure includes its children, so the deeper
            ' levels are counted through it.
            Dim ThisProgress As Byte = m_CurrentTasks(0).GetProgressPercentIncludingChildTasks()
            ' Progress never goes backwards. A lower reading is ignored until ResetAllTasks
            ' sets it back to 0.
            If ThisProgress > LastKnownProgress Then
                LastKnownProgress = ThisProgress
            End If
        End If
        Return LastKnownProgress
    End Function

    Public ReadOnly Property CurrentTasks As List(Of FENSALIXProgressMonitor)
        Get
            Return m_CurrentTasks
        End Get
    End Property
    Friend Function FindChildTask(parentTask As FENSALIXProgressMonitor) As FENSALIXProgressMonitor
        Dim ParentPos As Integer = m_CurrentTasks.IndexOf(parentTask)
        If ParentPos >= 0 AndAlso ParentPos < m_CurrentTasks.Count - 1 Then
            Return m_CurrentTasks(ParentPos + 1)
        End If
        Return Nothing
    End Function
    Friend Function FindParentTask(childTask As FENSALIXProgressMonitor) As FENSALIXProgressMonitor
        Dim ParentPos As Integer = m_CurrentTasks.IndexOf(childTask)
        ' Returns Nothing for the first entry, and for a task not in the list (IndexOf gives
        ' -1).
        If ParentPos > 0 Then
            Return m_CurrentTasks(ParentPos - 1)
        End If
        Return Nothing
    End Function
    Public Sub ResetAllTasks()
        m_CurrentTasks.Clear()
        LastKnownProgress = 0
        ' Passing Nothing is fine here, because OnTaskProgressChanged never reads e.
        OnTaskProgressChanged(Me, Nothing)
    End Sub
    Friend Sub OnTaskProgressChanged(sender As Object, e As EventArgs)
        Dim pea As New FENSALIXProgressEventArgs
        ' Called first because it also raises LastKnownProgress as a side effect.
        Dim ProgressValue As Byte = GetCurrentProgress()

        If m_CurrentTasks.Count > 0 Then
            For Each Task As FENSALIXProgressMonitor In m_CurrentTasks
                ' Hidden tasks still count towards the overall progress but add no line of
                ' their own.
                If Task.DisplayThisTask Then
                    pea.AddProgress(Task.GetProgressPercentIncludingChildTasks(), Task.GetProgressMessageIncludingChildTasks)
                End If
            Next
        Else
            ' With no tasks, one entry with an empty message is still sent, so listeners
            ' always receive a value.
            pea.AddProgress(ProgressValue, "")
        End If

        RaiseEvent ProgressChanged(Me, pea)
    End Sub
End Class
