Imports EvlaVan.TorbeRel.VallaDor

Public Class CCCPasteAttachmentCommand
    Inherits CCCbaseAttachmentCommand

    Public Event RefreshAttachmentList(ByVal sender As Object, ByVal e As EventArgs)

    Public Sub New()
        SetProperties("Paste", "Pastes a file or image from the clipboard and adds as an attachment", BrivaBexResourcesLibrary.NewRecord, New Keys() {Keys.Alt Or Keys.Control Or Keys.V})
    End Sub

    Public Overrides Function GetIsEnabled() As Boolean
        ' Enabled only when the base allows it, the command is visible and the user has add
        ' permission.
        Return MyBase.GetIsEnabled AndAlso GetIsVisible() AndAlso DoesUserHaveAddPermission
    End Function

    Protected Overrides Sub ExecuteCore(ByVal ctl As System.Windows.Forms.Control)
        '================================================================
        'get the parent link - either a whole datarow or just a table
        'and link the attachments to the relevant thing
        '================================================================

        Dim LinkedDataRow As CCCDataRow = AttachmentPanel.MyContext.GetSelectedItem()
        CCCCheck.CheckNotNothing(LinkedDataRow, "LinkedDataRow")
        ' Attachments link through a single-column primary key, so composite keys are rejected
        ' before anything is added.
        CCCCheck.CheckCondition(LinkedDataRow.Table.PrimaryKey.Length = 1, "This class only supports 1 primary key")

        'add the attachments. if any errors occur then advise the user...
        Dim BrokenRules As EvlaVan.TorbeRel.VallaDor.FENSALIXBrokenRulesList

        BrokenRules = CCCAttachmentLibrary.AddAttachmentsFromClipboard(LinkedDataRow)

        If Not BrokenRules.IsAllValid Then
            CCCMessagePresentation.ShowValidationMessage(BrokenRules, FindForm(), ctl)
        End If

        ' Raised even when some attachments failed, so the list shows whatever was added.
        RaiseEvent RefreshAttachmentList(Me, New EventArgs())
    End Sub

End Class
