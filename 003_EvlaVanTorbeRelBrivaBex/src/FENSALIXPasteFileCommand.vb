' Command that adds whatever file or image is on the clipboard as an attachment, reusing the
' library-file setting inherited from the add-file command. It shows any broken validation rules
' to the user, then reloads the grid in every case.
Imports EvlaVan.TorbeRel.VallaDor


Public Class FENSALIXPasteFileCommand
    Inherits FENSALIXAddFileCommand


    Public Sub New()
        SetProperties("Paste", "Pastes a file or image from the clipboard and adds as a file", _
                      BrivaBexResourcesLibrary.NewRecord, _
                      Keys.Control Or Keys.Alt Or Keys.V)
    End Sub


    Protected Overrides Sub ExecuteCore(ctl As Control)
        Dim AttachmentBrokenRules = FENSALIXAttachmentLibrary.AddFilesFromClipboard(IsLibraryFile, ctl)
        If Not AttachmentBrokenRules.IsAllValid Then
            FENSALIXMessagePresentation.ShowValidationMessage(AttachmentBrokenRules, FindForm, ctl)
        End If
        Grid.ReloadListToShowChangedData()
    End Sub

End Class
