' Tracks the progress of nested tasks. FENSALIXProgress is a fixed pair of a percent and a
' message. Each FENSALIXProgressMonitor holds one task's percent, message and final percent, and
' asks its owning FENSALIXProgressMonitorList for its child or parent, so the combined message and
' combined percent walk down the chain of children. A task's percent may only rise, and the list
' is notified only when the percent changes. Completing a task, directly or through Dispose, sets
' it to 100%, moves the parent up to its final percent, notifies the list and removes the task
' from it.
Imports System.Text

Public Class FENSALIXProgress

    Public Sub New(ByVal ProgressPercent As Byte, ByVal ProgressMessage As String)
        MyBase.New()

        Me.ProgressMessage = ProgressMessage
        Me.ProgressPercent = ProgressPercent
    End Sub

    Public ReadOnly ProgressPercent As Byte

    Public ReadOnly ProgressMessage As String

End Class

''' <summary>
''' One task in a FENSALIXProgressMonitorList, which links tasks as parent and child. Disposing
''' marks the task complete, so a Using block ends it.
''' </summary>
Public Class FENSALIXProgressMonitor
    Implements IDisposable

#Region "Properties"

    ''' <summary>
    ''' When false, this task's message is left out of the combined message, but the task still
    ''' counts in the combined percent.
    ''' </summary>
    Public Property DisplayThisTask As Boolean

    ''' <summary>
    ''' When this is set and the task is displayed, its message is dropped from the combined message
    ''' once a child exists, so the child's message takes its place.
    ''' </summary>
    Public Property IgnoreMessageForThisTaskIfChildTasksPresent As Boolean

    Public ReadOnly Property ProgressPercent() As Byte
        Get
            Return m_ProgressPercent
        End Get
    End Property

    ''' <summary>
    ''' Percent this task reaches when its current child finishes. The span from ProgressPercent up
    ''' to this value is scaled by the child's progress.
    ''' </summary>
    Friend ReadOnly Property FinalProgressPercent() As Byte
        Get
            Return m_FinalProgressPercent
        End Get
    End Property

    Public ReadOnly Property ProgressMessage() As String
        Get
            Return m_ProgressMessage
        End Get
    End Property

    Public ReadOnly Property StartTime() As DateTime
        Get
            Return m_StartTime
        End Get
    End Property

    ''' <summary>
    ''' Measured from construction to the library clock's current time on every read, so it keeps
    ''' growing after the task completes.
    ''' </summary>
    Public ReadOnly Property Duration() As TimeSpan
        Get
            Return FENSALIXDateTimeLibrary.Now.Subtract(m_StartTime)
        End Get
    End Property

#End Region

#Region "Public Methods"

    ''' <summary>
    ''' Walks from this task down through each child in turn and joins the displayed messages.
    ''' Example: "Saving" with the ignore flag set and a child "Writing" gives "Writing"; without
    ''' the flag it gives "Saving," and then "Writing" on the next line.
    ''' </summary>
    Public Function GetProgressMessageIncludingChildTasks() As String
        Dim lst As New List(Of String)
        If Me.DisplayThisTask Then
            lst.Add(Me.ProgressMessage)
        End If
        Dim prgPrevious As FENSALIXProgressMonitor = Me
        Dim prg As FENSALIXProgressMonitor = m_ProgressMonitorList.FindChildTask(Me)
        Do While prg IsNot Nothing
            ' The previous task was displayed, so its message is the last entry added, and this
            ' removes it.
            If prgPrevious.IgnoreMessageForThisTaskIfChildTasksPresent AndAlso prgPrevious.DisplayThisTask Then
                lst.RemoveAt(lst.Count - 1)
            End If
            If prg.DisplayThisTask Then
                lst.Add(prg.ProgressMessage)
            End If

            'Move to the next child
            prgPrevious = prg
            prg = m_ProgressMonitorList.FindChildTask(prg)
        Loop

        'Convert the list to a string
        Dim sb As New StringBuilder
        For i As Integer = 0 To lst.Count - 1
            sb.Append(lst(i))
            ' Entries are joined with a comma and a line break, with none after the last entry.
            If i < lst.Count - 1 Then sb.AppendLine(",")
        Next
        Return sb.ToString
    End Function

    ''' <summary>
    ''' Computes own percent plus the child's share of the span up to the final percent. Example:
    ''' own 20, final 60, child at 50 gives 20 + CByte(40 / 100 * 50) = 40. The highest value is
    ''' cached so the result never drops.
    ''' </summary>
    Public Function GetProgressPercentIncludingChildTasks() As Byte

        ' When no span is reserved for a child, the result is simply this task's own percent.
        If m_FinalProgressPercent > m_ProgressPercent Then
            'This task has updated progress for itself and its child task(s).
            If m_PreviousGetProgressPercentIncludingChildTasks < m_FinalProgressPercent Then
                'The progress for this task or its child task(s) may be updated.
                Dim prg As FENSALIXProgressMonitor = m_ProgressMonitorList.FindChildTask(Me)
                Dim bytProgressPercent As Byte
                If prg IsNot Nothing Then
                    'This task has a child task. Calculate this task's
                    '   progress percent based on the child task's progress percent.
                    bytProgressPercent = m_ProgressPercent + CByte((m_FinalProgressPercent - m_ProgressPercent) / 100 * prg.GetProgressPercentIncludingChildTasks())
                Else
                    bytProgressPercent = m_ProgressPercent
                End If
                'Return the greatest of the progress percents calculated.
                If bytProgressPercent > m_PreviousGetProgressPercentIncludingChildTasks Then
                    ' Keeping the maximum means the result does not fall back to the own percent
                    ' once a finished child has been removed and FindChildTask returns nothing.
                    m_PreviousGetProgressPercentIncludingChildTasks = bytProgressPercent
                End If
            End If
        Else
            'Return the greatest of the progress percents calculated.
            m_PreviousGetProgressPercentIncludingChildTasks = m_ProgressPercent
        End If
        ' The cached value must lie between this task's own percent and its final percent, and
        ' also within 0 to 100.
        FENSALIXCheck.CheckWithinRange(m_ProgressPercent, m_FinalProgressPercent, m_PreviousGetProgressPercentIncludingChildTasks, "GetProgressPercentIncludingChildTasks")
        FENSALIXCheck.CheckWithinRange(0, 100, m_PreviousGetProgressPercentIncludingChildTasks, "GetProgressPercentIncludingChildTasks")
        Return m_PreviousGetProgressPercentIncludingChildTasks
    End Function

    Public Sub UpdateProgress(ByVal ProgressPercent As Byte)
        ' With no final percent given, the final percent equals the percent, so no span is
        ' reserved for a child.
        Me.UpdateProgress(ProgressPercent, Me.ProgressMessage)
    End Sub

    Public Sub UpdateProgress(ByVal ProgressPercent As Byte, ByVal ProgressMessage As String)
        Me.UpdateProgress(ProgressPercent, ProgressMessage, ProgressPercent)
    End Sub

    Public Sub UpdateProgress(ByVal ProgressPercent As Byte, ByVal ProgressMessage As String, ByVal FinalProgressPercent As Byte)
        FENSALIXCheck.CheckWithinRange(0, 100, ProgressPercent, "ProgressPercent")
        FENSALIXCheck.CheckWithinRange(ProgressPercent, 100, FinalProgressPercent, "FinalProgressPercent")
        ' The new percent must be 0 to 100 and not below the previous percent, and the final
        ' percent must lie between the new percent and 100.
        FENSALIXCheck.CheckCondition(ProgressPercent >= m_ProgressPercent, "ProgressPercent cannot be updated to be less than it was before")

        ' A change of message or final percent alone raises no notification.
        Dim blnCallUpdateProgressEvent As Boolean = Not m_ProgressPercent = ProgressPercent
        m_ProgressPercent = ProgressPercent
        m_ProgressMessage = ProgressMessage
        m_FinalProgressPercent = FinalProgressPercent

        If blnCallUpdateProgressEvent Then Me.UpdateProgressEvent()
    End Sub

    Public Sub SetTaskToComplete()
        ' The duration is traced before the message is overwritten with "Finished".
        FENSALIXTrace.TraceMessage("Task completed (Duration {1}): '{0}'", Me.ProgressMessage, FENSALIXDateTimeLibrary.Now.Subtract(m_StartTime))
        m_ProgressMessage = "Finished"
        m_ProgressPercent = 100
        m_FinalProgressPercent = 100

        Dim FENSALIXProgressParent As FENSALIXProgressMonitor = m_ProgressMonitorList.FindParentTask(Me)
        If FENSALIXProgressParent IsNot Nothing Then
            ' The one-argument overload sets the parent's percent and final percent to its old
            ' final percent. Example: a parent at 20 with final 60 becomes 60 and 60, so this
            ' child's share counts as done.
            FENSALIXProgressParent.UpdateProgress(FENSALIXProgressParent.FinalProgressPercent)
            ' Called only to refresh the parent's cached combined percent, and the return value is
            ' discarded.
            FENSALIXProgressParent.GetProgressPercentIncludingChildTasks()
        End If

        ' Notifies even when the percent was already 100, unlike UpdateProgress, and the task
        ' leaves the list only after that.
        Me.UpdateProgressEvent()
        m_ProgressMonitorList.Remove(Me)
    End Sub

#End Region

#Region "Private Methods"

    Private Sub UpdateProgressEvent()
        Dim args As New EventArgs
        ' The task itself is passed as the sender, with empty EventArgs.
        m_ProgressMonitorList.OnTaskProgressChanged(Me, args)
        FENSALIXTrace.TraceMessage("Task progress is now at {1}%: '{0}'", Me.ProgressMessage, m_ProgressPercent)
    End Sub

#End Region

#Region "Variables"

    Private m_ProgressPercent As Byte
    Private m_FinalProgressPercent As Byte
    Private m_ProgressMessage As String = ""
    ''' <summary>
    ''' Highest combined percent returned so far, which keeps GetProgressPercentIncludingChildTasks
    ''' from going down.
    ''' </summary>
    Private m_PreviousGetProgressPercentIncludingChildTasks As Byte
    Private m_StartTime As DateTime
    ''' <summary>
    ''' Owning list, used to find the parent and child, to send notifications and to remove this
    ''' task on completion.
    ''' </summary>
    Private m_ProgressMonitorList As FENSALIXProgressMonitorList

#End Region

#Region "Constructor"

    Friend Sub New(ByVal ProgressMessage As String, ByVal TaskList As FENSALIXProgressMonitorList)
        ' Tasks created through this constructor are displayed by default.
        Me.New(ProgressMessage, TaskList, True)
    End Sub

    Friend Sub New(ByVal ProgressMessage As String, ByVal ProgressMonitorList As FENSALIXProgressMonitorList, ByVal DisplayThisTask As Boolean)
        MyBase.New()

        ' The message must not be blank, and the list must be set before the start time is taken.
        FENSALIXCheck.CheckNotBlank(ProgressMessage, "ProgressMessage")
        FENSALIXCheck.CheckNotNothing(ProgressMonitorList, "ProgressMonitorList")

        m_ProgressMonitorList = ProgressMonitorList
        m_ProgressMessage = ProgressMessage
        FENSALIXTrace.TraceMessage("Task started: '{0}'", m_ProgressMessage)
        m_StartTime = FENSALIXDateTimeLibrary.Now()
        Me.DisplayThisTask = DisplayThisTask
    End Sub

#End Region

#Region "IDisposable Support"

    Private disposedValue As Boolean = False        ' To detect redundant calls

    ' IDisposable
    Protected Overridable Sub Dispose(ByVal disposing As Boolean)
        ' Only the first Dispose with disposing True completes the task. Later calls, or a call
        ' with disposing False, do not complete it.
        If Not Me.disposedValue Then
            If disposing Then
                Me.SetTaskToComplete()
            End If
        End If
        Me.disposedValue = True
    End Sub

    ' This code added by Visual Basic to correctly implement the disposable pattern.
    Public Sub Dispose() Implements IDisposable.Dispose
        ' Do not change this code.  Put cleanup code in Dispose(ByVal disposing As Boolean) above.
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub

#End Region

End Class
