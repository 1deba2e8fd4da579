''' <summary>
''' Edits the settings of an audit data action: five checkboxes set the flags for audit trail,
''' action log, feature usage, login audit and web error data, and a numeric control sets the length
''' of time. CopyValuesFromActionDataIntoControls loads the ActionData values into the controls, and
''' CopyValuesFromControlsIntoActionData writes them back. One handler serves every checkbox and the
''' numeric control, so a change to any of them calls OnActionDataChanged. Initialise and
''' ValidatePanel only defer to the base panel.
''' </summary>
Public Class FENSALIXAuditActionConfigurationPanel
    Inherits CCCbaseActionConfigurationPanel(Of TorbeRel.VallaDor.FENSALIXAuditActionData)

    Public Overrides Sub Initialise(ByVal TaskStepRow As TorbeRel.VallaDor.FENSALIX_Task_ConfiguredTask_StepRow)
        
        MyBase.Initialise(TaskStepRow)
    End Sub

    Public Overrides Function ValidatePanel() As TorbeRel.VallaDor.FENSALIXBrokenRulesList
        Return MyBase.ValidatePanel()
    End Function

    Protected Overrides Sub CopyValuesFromActionDataIntoControls()
        chkAuditTrail.Checked = ActionData.ShouldDeleteAuditTrailData
        chkActionLog.Checked = ActionData.ShouldDeleteActionLogData
        chkFeatureUsage.Checked = ActionData.ShouldDeleteFeatureFeatureData
        chkLoginAudit.Checked = ActionData.ShouldDeleteLoginAuditData
        chkWebError.Checked = ActionData.ShouldDeleteWebErrorData
        txtLength.Value = ActionData.LengthOfTime
    End Sub

    Protected Overrides Sub CopyValuesFromControlsIntoActionData()
        With ActionData
            .ShouldDeleteAuditTrailData = chkAuditTrail.Checked
            .ShouldDeleteActionLogData = chkActionLog.Checked
            .ShouldDeleteFeatureFeatureData = chkFeatureUsage.Checked
            .ShouldDeleteLoginAuditData = chkLoginAudit.Checked
            .ShouldDeleteWebErrorData = chkWebError.Checked
            .LengthOfTime = txtLength.Value
        End With
    End Sub

    Private Sub chkAuditTrail_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkAuditTrail.CheckedChanged, chkActionLog.CheckedChanged, chkFeatureUsage.CheckedChanged, chkLoginAudit.CheckedChanged, chkWebError.CheckedChanged, txtLength.ValueChanged
        OnActionDataChanged()
    End Sub
End Class
