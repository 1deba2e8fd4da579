' Menu command that opens the SMS provider type list in a child form, shown only while the SMS
' feature flag is on.
Imports EvlaVan.TorbeRel.VallaDor

Public Class FENSALIXMessageSMSTypeCommand
    Inherits CCCbaseGridCommand

    Public Sub New()
        MyBase.SetProperties("SMS Provider Types...", "List of available SMS providers used to send Text Messages in the system.", _
                             BrivaBexResourcesLibrary.MessageSMS)
    End Sub

    Public Overrides Function GetIsVisible() As Boolean
        Return (FENSALIXFeatures.IsMessageSMSEnabled)
    End Function

    Protected Overrides Sub ExecuteCore(ByVal ctl As System.Windows.Forms.Control)
        ' Same check as GetIsVisible, so calling ExecuteCore directly still opens nothing while
        ' the feature is off.
        If FENSALIXFeatures.IsMessageSMSEnabled Then
            Dim MessageSMSTypeList = TorbeRel.VallaDor.FENSALIXObjectFactory.CreateObject(Of FENSALIXMessageSMSTypeList)()

            OpenChildForm(MessageSMSTypeList)
        End If
    End Sub

End Class
