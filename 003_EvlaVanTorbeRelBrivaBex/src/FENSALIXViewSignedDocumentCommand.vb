' Grid command that downloads the completed document for the selected envelope from that
' envelope's provider, then opens the local file. Failures from creating the sender, downloading
' or opening are collected in a broken-rules list instead of propagating, and all are reported
' together in one error message.
Imports EvlaVan.TorbeRel.VallaDor

Public Class FENSALIXViewSignedDocumentCommand
    Inherits FensalixBaseGridCommand

    Public Sub New()
        MyBase.SetProperties("View...", "Retrieve and view the completed document from the third party provider.", BrivaBexResourcesLibrary.PrintPreview, New Keys() {})
    End Sub

    Public Overrides Function GetIsEnabled() As Boolean
        If (Grid.SelectedRow IsNot Nothing AndAlso Grid.IsSingleRecordSelected) Then
            Dim Envelope As FENSALIX_EnvelopeRow = TryCast(Grid.SelectedRow, FENSALIX_EnvelopeRow)
            If Envelope IsNot Nothing Then
                ' Enabled only for a single selected envelope whose sending status text matches
                ' neither the SentSuccessfully nor the Pending enum name.
                If Envelope.EnvelopeSendingStatus <> EnvelopeMessageSendingStatus.SentSuccessfully.ToString AndAlso
                    Envelope.EnvelopeSendingStatus <> EnvelopeMessageSendingStatus.Pending.ToString Then
                    Return True
                End If
            End If
        End If
        Return False
    End Function

    Protected Overrides Sub ExecuteCore(ctl As Control)
        Dim BrokenRules As New FENSALIXBrokenRulesList()
        Dim LocalDocumentName As String = Nothing
        ' The DirectCast relies on GetIsEnabled having already confirmed that the selection is an
        ' envelope row.
        Dim Envelope As FENSALIX_EnvelopeRow = DirectCast(Grid.SelectedRow, FENSALIX_EnvelopeRow)
        Try
            'We now have a valid Envelope, let's try opening it up
            Dim sender As CCCbaseEnvelopeSender = FENSALIXObjectFactory.CreateObject(Of CCCbaseEnvelopeSender)(Envelope.ProviderDescription, AssemblyType.EnvelopeProvider, Me)
            SyncLock sender
                sender.InitialiseSender()
            End SyncLock
            SyncLock sender
                LocalDocumentName = sender.DownloadCompletedEnvelopeMessage(Envelope)
            End SyncLock
        Catch ex As Exception
            'We could not display, most probably an error in retrieving from the cloud
            BrokenRules.Add(ex.Message, EnforcementLevel.StrictEnforcement)
        End Try

        ' Opening is attempted only if the download raised no exception, so LocalDocumentName
        ' holds the download's result.
        If BrokenRules.IsAllValid Then
            Try
                FENSALIXShellLibrary.OpenFile(LocalDocumentName)
            Catch ex As FENSALIXBusinessException
                BrokenRules.Add(ex.Message, EnforcementLevel.StrictEnforcement)
            Catch ex As Exception
                BrokenRules.Add(ex.Message, EnforcementLevel.StrictEnforcement)
            End Try
        End If
        If Not BrokenRules.IsAllValid Then
            ' All collected rule texts follow a line break in one message anchored to the invoking
            ' control's form.
            FENSALIXMessagePresentation.ShowMessage(String.Format("One or more documents cannot be viewed due to the following reason(s):{0}{1}.", vbNewLine, BrokenRules.GetBrokenRulesText), "Errors while Viewing", ctl.FindForm, ctl, MessageIconType.ErrorMessage)
        End If
    End Sub
End Class
