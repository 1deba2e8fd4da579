' Defines a report-grid command named "Email From Address". When the command runs, it opens the
' email from-address list form modally. The owner is whichever form hosts the invoking control.
Imports EvlaVan.TorbeRel.VallaDor
Imports System.Windows.Forms

Public Class FENSALIXEmailFromAddressCommand
    Inherits CCCbaseReportGridCommand

#Region " Public Sub New() ... End Sub "
    Public Sub New()
        MyBase.New()
        ' Keys.E is combined with Control and Alt into a single Ctrl+Alt+E chord, passed as a
        ' one-element array.
        SetProperties("Email From Address", "Manage the email from addresses", My.Resources.application_side_list, New Keys() {Keys.E Or Keys.Control Or Keys.Alt})
    End Sub
#End Region

#Region " Protected Overrides Sub ExecuteCore(ctl As Control) ... End Sub "
    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' Opens the list of email from addresses
    ''' </summary>
    ''' -----------------------------------------------------------------------------
    Protected Overrides Sub ExecuteCore(ByVal ctl As System.Windows.Forms.Control)
        ' FindForm walks up the control's parent chain to reach the hosting form, which is passed
        ' as the modal owner.
        FENSALIXFormOpener.OpenFormModal(New FENSALIXEmailFromAddressListForm, ctl.FindForm())
    End Sub
#End Region

End Class
