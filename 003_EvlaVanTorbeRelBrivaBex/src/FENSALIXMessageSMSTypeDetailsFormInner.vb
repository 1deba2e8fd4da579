' Binds the generic details form base to SMS message type rows within FENSALIXDataSet.
Imports Janus.Windows
Imports FENSALIX = EvlaVan.TorbeRel.VallaDor


Public Class FENSALIXMessageSMSTypeDetailsFormInner
    Inherits CCCbaseDetailsForm(Of FENSALIX.FENSALIX_MessageSMSTypeRow, FENSALIX.FENSALIXDataSet)

    Public Sub New()
        MyBase.New()
    End Sub

End Class
