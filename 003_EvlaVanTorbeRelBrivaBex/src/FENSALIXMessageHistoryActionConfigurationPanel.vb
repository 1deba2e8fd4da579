''' <summary>
''' Maps a message-history deletion action's data onto this panel's controls and back: one method
''' loads the delete flags and time length into check boxes, an option button and a numeric control,
''' and the other writes them back into the action data. Each control change calls
''' OnActionDataChanged.
''' </summary>
Public Class FENSALIXMessageHistoryActionConfigurationPanel

    Inherits CCCbaseActionConfigurationPanel(Of VallaDor.FENSALIXMessageHistoryActionData)

    Protected Overrides Sub CopyValuesFromActionDataIntoControls()

        With (ActionData)
            chkSMS.Checked = .ShouldDeleteSMSData
            chkSMSReceived.Checked = .ShouldDeleteSMSReceivedData
            chkEmail.Checked = .ShouldDeleteEmailData
            chkDocument.Checked = .ShouldDeleteDocmentData
            chkUnReferencedFiles.Checked = .ShouldDeleteUnreferencedFiles
            chkNotifications.Checked = .ShouldDeleteNotificationsData
            ' optBodyOnly is set only when document deletion is on; otherwise it keeps whatever
            ' state it already has.
            If .ShouldDeleteDocmentData Then
                optBodyOnly.Checked = .ShouldOnlyDeleteDocmentBodyData
            End If
            txtLength.Value = .LengthOfTime
        End With
    End Sub

    Protected Overrides Sub CopyValuesFromControlsIntoActionData()

        With (ActionData)
            .ShouldDeleteSMSData = chkSMS.Checked
            .ShouldDeleteSMSReceivedData = chkSMSReceived.Checked
            .ShouldDeleteEmailData = chkEmail.Checked
            .ShouldDeleteDocmentData = chkDocument.Checked
            .ShouldDeleteUnreferencedFiles = chkUnReferencedFiles.Checked
            .ShouldDeleteNotificationsData = chkNotifications.Checked
            ' Storing False when document deletion is off keeps a leftover body-only selection
            ' from being saved.
            If chkDocument.Checked Then
                .ShouldOnlyDeleteDocmentBodyData = optBodyOnly.Checked
            Else
                .ShouldOnlyDeleteDocmentBodyData = False
            End If

            .LengthOfTime = txtLength.Value
        End With

    End Sub

    Private Sub chkDocument_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles chkDocument.CheckedChanged
        ' The document options can only be changed while document deletion is checked.
        grpDocumentOptions.Enabled = chkDocument.Checked
        OnActionDataChanged()
    End Sub

    ''' <summary>
    ''' The remaining check boxes and both option buttons share this one handler.
    ''' </summary>
    Private Sub chkSMS_CheckedChanged(sender As Object, e As System.EventArgs) Handles chkSMS.CheckedChanged, chkSMSReceived.CheckedChanged, chkEmail.CheckedChanged, chkNotifications.CheckedChanged, optAll.CheckedChanged, optBodyOnly.CheckedChanged, chkUnReferencedFiles.CheckedChanged
        OnActionDataChanged()
    End Sub

    Private Sub txtLength_ValueChanged(sender As Object, e As System.EventArgs) Handles txtLength.ValueChanged
        OnActionDataChanged()
    End Sub
End Class
