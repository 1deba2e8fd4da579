' Toolbar command labelled "Status..." with a Ctrl+Alt+S shortcut that builds the modem status
' form through the object factory and opens it as a child form.
Imports EvlaVan.TorbeRel.VallaDor

Public Class FENSALIXViewSMSStatusCommand
    Inherits CCCbaseGridCommand

    Public Sub New()
        MyBase.SetProperties("Status...", "View the status of the SMS Provider used to send SMS text messages", BrivaBexResourcesLibrary.Toolbar_SendSMS, New Keys() {Keys.Alt Or Keys.S Or Keys.Control})
    End Sub

    Public Overrides Function GetIsVisible() As Boolean
        Return MyBase.GetIsVisible()

    End Function
    Protected Overrides Sub ExecuteCore(ctl As Control)
        Dim frm As CCCGSMModemStatusForm = FENSALIXObjectFactory.CreateObject(Of CCCGSMModemStatusForm)()
        OpenChildForm(frm)
    End Sub
End Class
