''' <summary>
''' Base for one check. ExecuteCore adds broken rules to the issues object it is given, and
''' Execute returns that object only when at least one rule was added.
''' </summary>
Public MustInherit Class FENSALIXBaseTroubleshootingTask

#Region " Abstract Properties "

    ''' <summary>
    ''' The name of the task
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public MustOverride ReadOnly Property TaskName As String

#End Region

#Region " Constructor "

    Protected Sub New()
        'nufink
    End Sub

#End Region

#Region " Execute "

    ''' <summary>
    ''' Run the test
    ''' </summary>
    ''' <param name="Issues">The issues found from running the test</param>
    ''' <remarks></remarks>
    Protected MustOverride Sub ExecuteCore(ByVal Issues As FENSALIXTroubleshootingTaskIssues)

    ''' <summary>
    ''' The current job that is executing this task object
    ''' </summary>
    ''' <remarks></remarks>
    Private m_CurrentExecutingJob As FENSALIXBaseTroubleshootingJob

    ''' <summary>
    ''' Get whether inner tasks should be cancelled because the user has asked to cancel
    ''' </summary>
    Protected Function GetShouldCancelTask() As Boolean
        ' Stays Nothing until Execute has run, so calls made before that never cancel.
        If m_CurrentExecutingJob IsNot Nothing Then
            Return m_CurrentExecutingJob.GetShouldCancelJob()
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' Run the test
    ''' </summary>
    ''' <param name="CurrentExecutingJob">The job that is executing this task</param>
    ''' <returns>The result as to what happened</returns>
    ''' <remarks></remarks>
    Public Function Execute(ByVal CurrentExecutingJob As FENSALIXBaseTroubleshootingJob) As FENSALIXTroubleshootingTaskIssues
        Dim Result As FENSALIXTroubleshootingTaskIssues

        'Ensure job is set
        FENSALIXCheck.CheckNotNothing(CurrentExecutingJob, "CurrentExecutingJob")
        ' Kept on the instance so GetShouldCancelTask can reach the running job during
        ' ExecuteCore.
        m_CurrentExecutingJob = CurrentExecutingJob

        'Create a new result
        Result = FENSALIXObjectFactory.CreateObject(Of FENSALIXTroubleshootingTaskIssues)()

        'Execute the task
        ExecuteCore(Result)

        'Chuck away the result object if there is nothing
        If Result.BrokenRules.Count = 0 Then
            ' Nothing means the task found no issues, and the job then adds no entry for it.
            Return Nothing
        End If

        'Ensure the result is ok
        If Len(Trim(Result.TaskName)) = 0 Then
            ' A blank or whitespace TaskName falls back to the task's own name. Len of Nothing
            ' is 0, so Nothing falls back too.
            Result.TaskName = TaskName
        End If
        ' Only warning and strict are kept; any other level becomes strict.
        If Result.Severity <> EnforcementLevel.WarningEnforcement AndAlso Result.Severity <> EnforcementLevel.StrictEnforcement Then
            Result.Severity = EnforcementLevel.StrictEnforcement
        End If

        Return Result
    End Function

    ''' <summary>
    ''' Joins the messages of the whole exception chain, innermost first, with a blank line
    ''' between them. For example, outer "A" wrapping "B" gives "B", a blank line, then "A".
    ''' Nothing gives an empty string.
    ''' </summary>
    Public Shared Function GetFullException(ByVal ex As Exception) As String
        Dim sbMessage As New System.Text.StringBuilder()
        If ex IsNot Nothing Then
            ' Each message is inserted at the front, which is what puts the innermost first.
            sbMessage.Insert(0, ex.Message)
            Dim Inner As Exception = ex.InnerException
            While Inner IsNot Nothing
                sbMessage.Insert(0, vbNewLine & vbNewLine)
                sbMessage.Insert(0, Inner.Message)
                Inner = Inner.InnerException
            End While
        End If
        Return sbMessage.ToString()
    End Function

#End Region

End Class
