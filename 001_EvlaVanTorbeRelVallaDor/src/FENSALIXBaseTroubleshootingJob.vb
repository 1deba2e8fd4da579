''' <summary>
''' Base for a troubleshooting job. Subclasses supply a name, a description and the tasks.
''' Execute runs the tasks in order and gathers every non-empty task result into one job result.
''' </summary>
Public MustInherit Class FENSALIXBaseTroubleshootingJob

#Region " Abstract Properties "

    ''' <summary>
    ''' The name of the job
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public MustOverride ReadOnly Property JobName() As String

    ''' <summary>
    ''' The description of the job
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public MustOverride ReadOnly Property JobDescription() As String

#End Region

#Region " Constructor "

    Protected Sub New()
        'nufink
    End Sub

#End Region

#Region " Update Result "

    ''' <summary>
    ''' At the end of the job allows the sub class to update the result with additional comments
    ''' </summary>
    ''' <param name="Result"></param>
    ''' <remarks></remarks>
    Protected Overridable Sub UpdateResult(ByVal Result As FENSALIXTroubleshootingJobResult)
        'nufink
    End Sub

#End Region

#Region " Execute "

    ''' <summary>
    ''' Get the routines used to run the tests
    ''' </summary>
    ''' <returns>A list of the routines</returns>
    ''' <remarks></remarks>
    Protected MustOverride Function GetTasks() As FENSALIXBaseTroubleshootingTask()

    ''' <summary>
    ''' Execute the job
    ''' </summary>
    ''' <returns>The result of what happened running the job</returns>
    ''' <remarks></remarks>
    Public Function Execute() As FENSALIXTroubleshootingJobResult
        Dim Result As FENSALIXTroubleshootingJobResult
        Dim Tasks() As FENSALIXBaseTroubleshootingTask
        Dim Count As Integer
        Dim InnerResult As FENSALIXTroubleshootingTaskIssues

        'Create a result object
        Result = FENSALIXObjectFactory.CreateObject(Of FENSALIXTroubleshootingJobResult)()

        'Get the tasks
        Tasks = GetTasks()

        'Run each task in order
        Try
            If Tasks IsNot Nothing AndAlso Tasks.Length > 0 Then
                ' Count is 1-based and advances for every slot, null ones included, so
                ' TaskNumber runs from 1 to Tasks.Length. For example, the third of four tasks
                ' is reported as 3 of 4.
                Count = 1
                For Each Task As FENSALIXBaseTroubleshootingTask In Tasks
                    If Task Is Nothing = False Then
                        'Run this task
                        InnerResult = Nothing
                        ' A failing task becomes a strict issue carrying the full exception
                        ' chain, so one broken task never stops the tasks after it.
                        Try
                            RaiseEvent BeginExecutingTask(Me, New FENSALIXJobBeginExecutingTaskEventArgs(Task.TaskName, Count, Tasks.Length))
                            InnerResult = Task.Execute(Me)
                        Catch ex As Exception
                            InnerResult = FENSALIXObjectFactory.CreateObject(Of FENSALIXTroubleshootingTaskIssues)()
                            InnerResult.BrokenRules.Add("Unexpected error running task - " & FENSALIXBaseTroubleshootingTask.GetFullException(ex), EnforcementLevel.StrictEnforcement)
                            InnerResult.Severity = EnforcementLevel.StrictEnforcement
                            InnerResult.TaskName = Task.TaskName
                        End Try
                        ' Task.Execute returns Nothing when it found no broken rules, so only
                        ' tasks that found something get an entry.
                        If InnerResult IsNot Nothing Then
                            Result.Issues.Add(InnerResult)
                        End If

                        'Exit if cancel
                        If Me.GetShouldCancelJob = True Then
                            ' Cancellation is checked only between tasks, after the current
                            ' task's issues are stored. Returning here also skips
                            ' UpdateResult.
                            Return Result
                        End If
                    Else
                        ' A null slot still raises the progress event, with an empty name, so
                        ' listeners see every position counted.
                        RaiseEvent BeginExecutingTask(Me, New FENSALIXJobBeginExecutingTaskEventArgs("", Count, Tasks.Length))
                    End If
                    Count += 1
                Next
            End If

            'Now allow the subclass to do its own thing re the data in the result
            UpdateResult(Result)

        Catch ex As Exception
            'Something REALLY bad happened
            Result.Issues.Clear()
            ' Any exception outside a task, such as one from UpdateResult or a ShouldCancelJob
            ' handler, discards everything gathered so far and leaves one strict issue naming
            ' the job. GetTasks runs before this Try, so its exceptions reach the caller.
            Result.AdditionalThingsToCheck.Clear()
            Dim TempInnerResult As FENSALIXTroubleshootingTaskIssues = FENSALIXObjectFactory.CreateObject(Of FENSALIXTroubleshootingTaskIssues)()
            TempInnerResult.BrokenRules.Add("Could not run the troubleshooting job '" & JobName & "' as an unexpected exception occurred - " & ex.Message, EnforcementLevel.StrictEnforcement)
            TempInnerResult.Severity = EnforcementLevel.StrictEnforcement
            TempInnerResult.TaskName = "Unknown"
            Result.Issues.Add(TempInnerResult)
        End Try

        Return Result
    End Function

#End Region

#Region " Begin Executing Task Event "

    ''' <summary>
    ''' Raised just before each task slot runs, with the 1-based position and the total slot
    ''' count.
    ''' </summary>
    Public Event BeginExecutingTask(ByVal Sender As Object, ByVal e As FENSALIXJobBeginExecutingTaskEventArgs)

#End Region

#Region " Should Cancel Job "

    ''' <summary>
    ''' Handlers set e.CancelJob to True to ask for cancellation. The flag starts False, so with
    ''' no handler the job never cancels.
    ''' </summary>
    Public Event ShouldCancelJob(ByVal sender As Object, ByVal e As FENSALIXJobCancelEventArgs)

    ''' <summary>
    ''' Get whether the user has asked for the job to be cancelled
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks>May be looking to cancel because the user wants to stop the troubleshooter, or because
    ''' The current test is getting long in the tooth</remarks>
    Public Function GetShouldCancelJob() As Boolean
        ' A fresh args object is built on each call, so a request is not remembered and a
        ' handler must answer True every time it is asked.
        Dim e As New FENSALIXJobCancelEventArgs()
        RaiseEvent ShouldCancelJob(Me, e)
        Return e.CancelJob
    End Function

#End Region

End Class

''' <summary>
''' Progress data for BeginExecutingTask. TaskName is empty for a null task slot.
''' </summary>
Public Class FENSALIXJobBeginExecutingTaskEventArgs
    Inherits EventArgs

    Private m_strTaskName As String
    Private m_intTaskNumber As Integer
    Private m_intTaskCount As Integer

    Public Sub New(ByVal TaskName As String, ByVal TaskNumber As Integer, ByVal TaskCount As Integer)
        m_strTaskName = TaskName
        m_intTaskNumber = TaskNumber
        m_intTaskCount = TaskCount
    End Sub

    Public ReadOnly Property TaskName() As String
        Get
            Return m_strTaskName
        End Get
    End Property

    Public ReadOnly Property TaskNumber() As Integer
        Get
            Return m_intTaskNumber
        End Get
    End Property

    Public ReadOnly Property TaskCount() As Integer
        Get
            Return m_intTaskCount
        End Get
    End Property

End Class

Public Class FENSALIXJobCancelEventArgs
    Inherits EventArgs

    Public Sub New()
        'nufink
    End Sub

    Public Property CancelJob As Boolean = False

End Class
