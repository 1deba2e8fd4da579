' Adds an attachment to the item selected in the owning attachment panel by opening a modal
' new-attachment form. The command is enabled only on a details-form context where the user may
' add. The form's refresh requests are passed on through this command's own RefreshAttachmentList
' event.
Imports EvlaVan.TorbeRel.VallaDor

Public Class CCCAddAttachmentCommand
    Inherits CCCbaseAttachmentCommand

    Public Sub New()
        SetProperties("Add...", "Add a new file from the local computer or document store", BrivaBexResourcesLibrary.NewRecord,
                      New Keys() {Keys.Control Or Keys.Alt Or Keys.A})
    End Sub

    Public Overrides Function GetIsEnabled() As Boolean
        ' Visibility already requires an attachment panel on a details form with a context, so a
        ' hidden command is never enabled.
        Return MyBase.GetIsEnabled AndAlso GetIsVisible() AndAlso _
                    DoesUserHaveAddPermission
    End Function

    Protected Overrides Sub ExecuteCore(ctl As Control)
        Dim wfmNewAttachment As CCCNewAttachmentForm
        wfmNewAttachment = CCCObjectFactory.CreateObject(Of CCCNewAttachmentForm)(Me)
        wfmNewAttachment.Initialise(AttachmentPanel.MyContext.GetSelectedItem(), True, True, True, Nothing)
        ' The handler is attached before the modal form opens, so refresh requests raised while
        ' the form is showing reach listeners of this command.
        AddHandler wfmNewAttachment.RefreshAttachmentList, AddressOf RefreshAttachmentListHandler
        CCCFormOpener.OpenFormModal(wfmNewAttachment, ctl.FindForm)
        ' This runs only after OpenFormModal returns.
        CCCTrace.TraceMessage("Opened form '{0}' (Is New)", wfmNewAttachment.Name)
    End Sub

    Public Event RefreshAttachmentList(ByVal sender As Object, ByVal e As EventArgs)

    Private Sub RefreshAttachmentListHandler(ByVal sender As Object, ByVal e As EventArgs)
        RaiseEvent RefreshAttachmentList(sender, e)
    End Sub

End Class
