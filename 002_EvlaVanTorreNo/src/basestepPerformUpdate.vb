Imports EvlaVan.TorbeRel.VallaDor
Imports EvlaVan.TorbeRel.BrivaBex
Imports System.Threading
Imports System.Windows.Forms
Imports System.Runtime
Imports System.ComponentModel

''' <summary>
''' Wizard step that runs Install.Execute on a BackgroundWorker, mirrors its progress events onto
''' two progress bars, and moves to the next step when the work ends, first storing any failure in
''' MyWizard.InstallErrors for the finish step to report.
''' </summary>
Public Class basestepPerformUpdate
    Inherits baseSetupWizardStep

#Region " Variables "

    Protected m_WorkThread As Thread
    ''' <summary>
    ''' Appended to the wizard's broken rules on forward validation in OnWizardValidateStep.
    ''' </summary>
    Protected m_NotMetRequirements As TorbeRel.VallaDor.FENSALIXBrokenRulesList

#End Region

#Region " Progress Bar Mgnt "

    ''' <summary>
    ''' These delegates let each progress handler call itself again through Invoke when an event
    ''' arrives on the worker thread.
    ''' </summary>
    Public Delegate Sub delSafeTaskUpdateProgress(ByVal sender As Object, ByVal e As InstallTaskUpdateProgressEventArgs)
    Public Delegate Sub delSafeUpdateOverallProgress(ByVal sender As Object, ByVal e As InstallUpdateProgressEventArgs)

#End Region

#Region " Private Subs & Methods "

    Protected Friend Sub SetStepNameAndDescription()
        'Set the title and description depending on whether it's a new install or an upgrade
        Me.lblUpgrade.Text = "Please wait whilst " & Install.ProductName & " is <Action>..."
        If Install.IsNewInstall Then
            Me.lblUpgrade.Text = Me.lblUpgrade.Text.Replace("<Action>", "installing")
            StepName = "Install"
        Else
            Me.lblUpgrade.Text = Me.lblUpgrade.Text.Replace("<Action>", "upgrading")
            StepName = "Upgrade"

        End If
        StepDescription = Me.lblUpgrade.Text
    End Sub

    Protected Overrides Sub OnWizardArriveAtStep(ByVal sender As Object, ByVal e As EvlaVan.TorbeRel.BrivaBex.WizardArgs)
        MyBase.OnWizardArriveAtStep(sender, e)

        ' Controls are initialised only on the first arrival; later arrivals skip this because
        ' IsInitialised stays True.
        If Not IsInitialised Then
            InitialiseControls(Me.Controls)
        End If
        IsInitialised = True

        SetStepNameAndDescription()

        ' Both bars are reset on every arrival, including backward navigation, where no work is
        ' started.
        prgOverallProgress.Value = 0
        prgTaskProgress.Value = 0


        ' The install runs only when the user arrives moving forward, and each forward arrival
        ' creates a new worker.
        If e.Direction = NavigationDirection.Forward Then
            Dim upgradeWorker As New BackgroundWorker
            AddHandler upgradeWorker.DoWork, AddressOf OnUpgrade
            AddHandler upgradeWorker.RunWorkerCompleted, AddressOf OnUpgradeCompleted
            upgradeWorker.RunWorkerAsync()

        End If
    End Sub

    Protected Overrides Sub OnWizardValidateStep(ByVal sender As Object, ByVal e As WizardArgs)
        MyBase.OnWizardValidateStep(sender, e)
        If e.Direction = NavigationDirection.Forward Then
            e.BrokenRules.AppendRules(m_NotMetRequirements)
        End If
        
    End Sub

    Private Delegate Sub PassOnWorkerThreadException(ByVal ex As Exception)

    Protected Sub OnUpgradeCompleted(ByVal sender As Object, ByVal e As RunWorkerCompletedEventArgs)
        ' The handlers added in OnUpgrade are removed here, so a later run does not attach them a
        ' second time and receive duplicate updates.
        RemoveHandler Install.UpdateTaskProgress, AddressOf UpdateTaskProgress
        RemoveHandler Install.UpdateOverallProgress, AddressOf UpdateOverallProgress
        If e.Error IsNot Nothing Then
            FENSALIXTrace.TraceMessage("Install/upgrade process completed (with errors)")
            Dim iHandle As PassOnWorkerThreadException = AddressOf HandleWorkerThreadException
            ' e.Error holds the exception thrown by Install.Execute in DoWork, and Invoke runs the
            ' handler on the control's thread.
            Me.Invoke(iHandle, e.Error)
        Else
            FENSALIXTrace.TraceMessage("Install/upgrade process completed successfully")
            Me.MyWizard.NextStep()
        End If
    End Sub

    Private Sub HandleWorkerThreadException(ByVal ex As Exception)
        MyWizard.WizardCancelButton.Enabled = True
        MyWizard.WizardPreviousButton.Enabled = True
        FENSALIXMessagePresentation.ShowExceptionMessage(ex, Me.MyWizard, Nothing)
        ' The collection is cleared and given a single entry, keyed by the last task name that
        ' UpdateOverallProgress wrote to the label, so the finish step's first key and value
        ' identify this failure.
        MyWizard.InstallErrors.Clear()
        MyWizard.InstallErrors.Add(lblOverallProgress.Text, ex)
        ' The wizard advances even after a failure, so the finish step shows the error summary.
        MyWizard.NextStep()
    End Sub

    Protected Overridable Sub OnUpgrade(ByVal sender As Object, ByVal e As DoWorkEventArgs)
        AddHandler Install.UpdateTaskProgress, AddressOf UpdateTaskProgress
        AddHandler Install.UpdateOverallProgress, AddressOf UpdateOverallProgress
        FENSALIXTrace.TraceMessage("Starting install/upgrade process")
        ' Execute blocks the worker thread, so its progress events arrive off the UI thread.
        Install.Execute()
    End Sub

    Protected Overridable Sub UpdateTaskProgress(ByVal sender As Object, ByVal e As InstallTaskUpdateProgressEventArgs)
        If prgTaskProgress.InvokeRequired Then
            Dim iUpdate As New delSafeTaskUpdateProgress(AddressOf UpdateTaskProgress)
            Invoke(iUpdate, Me, e)
        Else
            ' ProgressBar.Value throws if the converted percentage falls outside the bar's Minimum
            ' to Maximum range.
            prgTaskProgress.Value = CInt(e.Percentage)
        End If
    End Sub

    Protected Overridable Sub UpdateOverallProgress(ByVal sender As Object, ByVal e As InstallUpdateProgressEventArgs)
        ' Testing prgTaskProgress is enough, because both bars and the label belong to the same
        ' form thread.
        If prgTaskProgress.InvokeRequired Then
            Dim iUpdate As New delSafeUpdateOverallProgress(AddressOf UpdateOverallProgress)
            Invoke(iUpdate, Me, e)
        Else
            prgOverallProgress.Value = CInt(e.Percentage)
            ' This label text becomes the InstallErrors key if the run fails.
            lblOverallProgress.Text = e.TaskName
        End If
    End Sub

#End Region

End Class
