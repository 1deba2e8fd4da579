' Specialises the import command for message definitions by passing its caption to the base and
' returning "Message" as the item-kind text.
Imports EvlaVan.TorbeRel.VallaDor

Public Class FENSALIXImportMessageCommand

    Inherits FENSALIXImportReportCommand

#Region " Public Sub New() ... End Sub "
    Public Sub New()
        MyBase.New("Import a Message Definition")
    End Sub
#End Region

    Protected Overrides Function GetReportOrMessageText() As String
        Return "Message"
    End Function

End Class
