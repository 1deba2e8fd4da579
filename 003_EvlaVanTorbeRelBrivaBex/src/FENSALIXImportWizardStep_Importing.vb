' Runs the import when the wizard moves forward onto this step, then advances on its own once the
' import ends. Arrival starts the session's import and checks its in-progress flag every half
' second while pumping the message loop, so the progress handler can update the bar and label in
' the meantime. A shared arrival counter stops an earlier wait from advancing the wizard after a
' later arrival, forward or backward. Going back resets the session and returns to the import
' start.
Imports EvlaVan.TorbeRel.VallaDor

Public Class FENSALIXImportWizardStep_Importing
    Inherits FENSALIXBaseWizardStep

    ''' <summary>
    ''' Raised on every arrival; a waiting forward arrival advances only if the count still equals
    ''' the value it captured.
    ''' </summary>
    Private _arrivalCount As Integer

    Shadows ReadOnly Property MyWizard() As ICCCImportDefinitionBuilderWizard
        Get
            Return CType(MyBase.MyWizard, ICCCImportDefinitionBuilderWizard)
        End Get
    End Property
    ReadOnly Property MyImportSession As EvlaVan.TorbeRel.VallaDor.FENSALIXImportSession
        Get
            Return MyWizard.ImportSession
        End Get
    End Property

    Protected Overrides Sub OnWizardArriveAtStep(ByVal sender As Object, ByVal e As Global.EvlaVan.TorbeRel.BrivaBex.WizardArgs)

        If e.Direction = NavigationDirection.Forward Then

            _arrivalCount += 1
            Dim myArrival As Integer = _arrivalCount
            UiProgressBar1.Value = 0

            lblProgress.Text = ""
            ' Removing before adding keeps a single subscription across repeated arrivals, so each
            ' progress event updates the UI once.
            RemoveHandler MyImportSession.ProgressMonitorList.ProgressChanged, AddressOf ImportProgressChanged
            AddHandler MyImportSession.ProgressMonitorList.ProgressChanged, AddressOf ImportProgressChanged

            MyImportSession.PerformImporting() 'Begin the actual importing
            While (MyImportSession.IsImportingInProgress)
                System.Threading.Thread.Sleep(500)
                Application.DoEvents()
            End While

            ' For example, if a backward arrival raised the count from 1 to 2 during the wait,
            ' myArrival is still 1 and no step is taken.
            If myArrival = _arrivalCount AndAlso Me.IsCurrentStep AndAlso Not Me.IsDisposed Then
                MyBase.MyWizard.NextStep() 'Keep chaining together import.
            End If

        ElseIf e.Direction = NavigationDirection.Backward Then
            ' Makes any forward arrival that is still waiting skip its automatic NextStep.
            _arrivalCount += 1
            UiProgressBar1.Value = 0
            lblProgress.Text = ""
            If MyImportSession IsNot Nothing Then
                MyImportSession.ResetSession()
            End If

            MyWizard.NavigateToImportStart()
        End If

    End Sub


    Protected Overrides Sub OnWizardValidateStep(sender As Object, e As WizardArgs)
        If e.Direction = NavigationDirection.Forward Then

            If MyImportSession.IsImportingInProgress Then
                ' Blocks manual forward navigation while the import runs.
                e.BrokenRules.Add("Cannot proceed until import is complete", EnforcementLevel.StrictEnforcement)
            End If

        End If
    End Sub


    Private Sub ImportProgressChanged(sender As Object, e As FENSALIXProgressEventArgs)

        If e.ProgressList.Count = 0 Then
            UiProgressBar1.Value = 0
            lblProgress.Text = ""
        Else
            ' Only the first entry of the progress list is shown.
            UiProgressBar1.Value = e.ProgressList(0).ProgressPercent
            lblProgress.Text = e.ProgressList(0).ProgressMessage

        End If
        ' Pumps pending messages so the new values can repaint.
        Application.DoEvents()
    End Sub
End Class
