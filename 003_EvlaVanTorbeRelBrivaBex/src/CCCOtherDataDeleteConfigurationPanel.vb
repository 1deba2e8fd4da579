' Binds this action's delete settings to the panel. Three check boxes pick which kinds of data to
' delete, and a numeric control holds LengthOfTime. The two Copy methods move the same four values
' in opposite directions, one property per control. Any change to a box or the length raises
' OnActionDataChanged.
Imports EvlaVan.TorbeRel.VallaDor

Public Class CCCOtherDataDeleteConfigurationPanel
    Inherits CCCbaseActionConfigurationPanel(Of CCCOtherDataDeleteActionData)

    Protected Overrides Sub CopyValuesFromActionDataIntoControls()
        With ActionData
            Me.chkScript.Checked = .ShouldDeleteScriptData
            Me.chkImport.Checked = .ShouldDeleteImportData
            Me.chkTaskHistory.Checked = .ShouldDeleteTaskHistoryData
            Me.txtLength.Value = .LengthOfTime

        End With
    End Sub

    Protected Overrides Sub CopyValuesFromControlsIntoActionData()
        With ActionData
            .ShouldDeleteScriptData = Me.chkScript.Checked
            .ShouldDeleteImportData = Me.chkImport.Checked
            .ShouldDeleteTaskHistoryData = Me.chkTaskHistory.Checked
            .LengthOfTime = Me.txtLength.Value
        End With
    End Sub


    ''' <summary>
    ''' This one handler serves all three check boxes, despite its name.
    ''' </summary>
    Private Sub chkSMS_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkScript.CheckedChanged, chkImport.CheckedChanged, chkTaskHistory.CheckedChanged
        OnActionDataChanged()
    End Sub

    Private Sub txtLength_ValueChanged(sender As System.Object, e As System.EventArgs) Handles txtLength.ValueChanged
        OnActionDataChanged()
    End Sub
End Class
