' Wizard step that runs the selected troubleshooting job on a BackgroundWorker and hands the
' result to the wizard. The first Next press is cancelled and starts the worker instead. DoWork
' executes the job, turns a null result or an exception into a result object, and stores it in
' m_JobResult. When the worker completes, NextStep runs again; this time it finds the stored
' result, passes it to the wizard and moves on. Going back is refused once a result exists, and
' cancelling the wizard waits for the worker to stop.
Imports EvlaVan.TorbeRel.VallaDor

Public Class FENSALIXTroubleshooterWizard_RunJobStep

#Region "properties"
    Private ReadOnly Property MyWizard() As FENSALIXTroubleshooterWizard
        Get
            Return DirectCast(MyBase.MyWizard, FENSALIXTroubleshooterWizard)
        End Get
    End Property
#End Region

#Region "methods"
    Protected Overrides Sub OnWizardValidateStep(ByVal sender As Object, ByVal e As WizardArgs)
        MyBase.OnWizardValidateStep(sender, e)

        If e.Direction = NavigationDirection.Backward AndAlso Me.m_JobResult IsNot Nothing Then
            e.BrokenRules.Add("Cannot go back once the job has started running")
        End If

    End Sub
    Protected Overrides Sub OnWizardArriveAtStep(ByVal sender As Object, ByVal e As WizardArgs)
        MyBase.OnWizardArriveAtStep(sender, e)

        Me.StepDescription = "Please click Next to run the troubleshooter"

        ' Clearing the result on arrival means each visit to this step runs the job again.
        m_JobResult = Nothing

    End Sub
    Protected Overrides Sub OnWizardLeaveStep(sender As Object, e As CancelWizardArgs)
        MyBase.OnWizardLeaveStep(sender, e)

        If e.Direction = NavigationDirection.Forward Then
            If m_JobResult Is Nothing Then
                e.Cancel = True
                ' The buttons stay disabled while the job runs; the completion handler advances
                ' the wizard rather than re-enabling them.
                Me.MyWizard.WizardNextButton.Enabled = False
                Me.MyWizard.WizardPreviousButton.Enabled = False
                Me.BackgroundWorker1.RunWorkerAsync()
            Else
                Me.MyWizard.JobResult = m_JobResult
            End If

        End If
    End Sub
    Protected Overrides Sub OnWizardCancelStep(sender As Object, e As WizardArgs)
        MyBase.OnWizardCancelStep(sender, e)

        If Me.BackgroundWorker1.IsBusy Then
            Me.BackgroundWorker1.CancelAsync()

            ' Polls every half second while pumping messages, so events raised by the worker on
            ' the UI thread can still be processed before the loop exits.
            While Me.BackgroundWorker1.IsBusy
                Threading.Thread.Sleep(500)
                Application.DoEvents()
            End While

        End If

    End Sub

    Private m_JobResult As FENSALIXTroubleshootingJobResult

    Private Sub BackgroundWorker1_DoWork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles BackgroundWorker1.DoWork
        Dim SelectedJob As FENSALIXBaseTroubleshootingJob = MyWizard.SelectedJob

        ' Handlers are attached for each run and removed in Finally, so repeated runs do not stack
        ' handlers on the same job object.
        AddHandler SelectedJob.BeginExecutingTask, AddressOf BeginExecutingTask
        AddHandler SelectedJob.ShouldCancelJob, AddressOf ShouldCancelJob

        Dim JobResult As FENSALIXTroubleshootingJobResult

        Try

            JobResult = SelectedJob.Execute()

            If JobResult Is Nothing Then
                JobResult = FENSALIXObjectFactory.CreateObject(Of FENSALIXTroubleshootingJobResult)
            End If

            Me.BackgroundWorker1.ReportProgress(100, "Complete")

        Catch ex As Exception
            JobResult = FENSALIXObjectFactory.CreateObject(Of FENSALIXTroubleshootingJobResult)
            Dim Issues As FENSALIXTroubleshootingTaskIssues = FENSALIXObjectFactory.CreateObject(Of FENSALIXTroubleshootingTaskIssues)
            Issues.BrokenRules.Add("Error executing job - " & ex.Message, EnforcementLevel.StrictEnforcement)
            Issues.Severity = EnforcementLevel.StrictEnforcement
            Issues.TaskName = "Unknown"
            JobResult.Issues.Add(Issues)
        Finally
            RemoveHandler SelectedJob.BeginExecutingTask, AddressOf BeginExecutingTask
            RemoveHandler SelectedJob.ShouldCancelJob, AddressOf ShouldCancelJob
        End Try

        ' Set on the worker thread; OnWizardLeaveStep reads it after RunWorkerCompleted has called
        ' NextStep.
        m_JobResult = JobResult

    End Sub

    Private Sub BackgroundWorker1_ProgressChanged(ByVal sender As Object, ByVal e As System.ComponentModel.ProgressChangedEventArgs) Handles BackgroundWorker1.ProgressChanged
        Dim Info As String = CStr(e.UserState)

        Me.ProgressBar1.Value = e.ProgressPercentage
        Me.lblInfo.Text = Info

    End Sub

    Private Sub BackgroundWorker1_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles BackgroundWorker1.RunWorkerCompleted

        Me.MyWizard.NextStep()

    End Sub


    Private Sub BeginExecutingTask(ByVal sender As Object, ByVal e As FENSALIXJobBeginExecutingTaskEventArgs)
        ' The percentage counts tasks finished before this one, so task 3 of 4 gives (2/4)*100 =
        ' 50. The value 100 is reported only after Execute returns.
        Dim PercentComplete As Integer = CInt(((e.TaskNumber - 1) / e.TaskCount) * 100)

        Me.BackgroundWorker1.ReportProgress(PercentComplete, "Executing task: " & e.TaskName)

    End Sub

    Private Sub ShouldCancelJob(ByVal sender As Object, ByVal e As FENSALIXJobCancelEventArgs)
        ' Lets the running job see a CancelAsync request made by the cancel step.
        e.CancelJob = Me.BackgroundWorker1.CancellationPending
    End Sub

#End Region

End Class
