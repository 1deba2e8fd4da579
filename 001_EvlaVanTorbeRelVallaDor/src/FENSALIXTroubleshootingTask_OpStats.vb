''' <summary>
''' Checks the worker service's operational statistics and records at most one broken rule. Stale
''' statistics, an error status or a missing row add rules with no level given, while a warning
''' status adds a warning-level rule. Each branch exits after adding its rule, so the first match
''' wins.
''' </summary>
Public Class FENSALIXTroubleshootingTask_OpStats
    Inherits FENSALIXBaseTroubleshootingTask

#Region " Constructor "

    Public Sub New()
        MyBase.New()
    End Sub

#End Region

#Region " Properties "

    Public Overrides ReadOnly Property TaskName() As String
        Get
            Return "Check Service Operation Statistics"
        End Get
    End Property

#End Region

#Region " Work Method "

    Protected Overrides Sub ExecuteCore(ByVal Issues As FENSALIXTroubleshootingTaskIssues)

        'Get the operational statistics for the Worker Service
        Dim opstats As FENSALIX_OperationalStatisticRow = FENSALIXEmailMessageWriter.FindWorkerServiceOperationalStatisticsRow()
        ' With no row, the task cannot tell whether the service is running, and the Else branch
        ' reports that.
        If opstats IsNot Nothing Then

            'Deal with stale op stats
            If opstats.HasExpired = True Then
                ' Expiry is checked before status, so stale statistics showing an error give only
                ' this staleness rule.
                Issues.BrokenRules.Add("The service does not appear to be updating its operational statistics, please check that it is running")
                Exit Sub
            End If

            'Deal with error
            If opstats.Status = OperationalStatisticStatus.Error Then
                ' Len of Nothing is 0, so an empty or missing StatusMessage falls through to the
                ' generic wording.
                If Len(opstats.StatusMessage) > 0 Then
                    Issues.BrokenRules.Add("The service is currently reporting the following error: " & opstats.StatusMessage)
                    Exit Sub
                End If
                Issues.BrokenRules.Add("The service is currently reporting an error but provided no further details")
                Exit Sub
            End If

            'Deal with warning
            If opstats.Status = OperationalStatisticStatus.Warning Then
                If Len(opstats.StatusMessage) > 0 Then
                    ' Any status other than Error or Warning adds no rule, so the base Execute
                    ' returns Nothing for this task.
                    Issues.BrokenRules.Add("The service is currently reporting the following warning: " & opstats.StatusMessage, EnforcementLevel.WarningEnforcement)
                    Exit Sub
                End If
                Issues.BrokenRules.Add("The service is currently reporting a warning but provided no further details", EnforcementLevel.WarningEnforcement)
                Exit Sub
            End If

            'OK!

        Else
            Issues.BrokenRules.Add("Could not get operational statistics for the woeker service, please check that it is running")
        End If

    End Sub

#End Region

End Class
