Option Strict On
Option Explicit On
Imports EvlaVan.TorbeRel.VallaDor.XML
Imports EvlaVan.TorbeRel.VallaDor

''' <summary>
''' Class to allow the export of a message to a file 
''' </summary>
Public Class FENSALIXExportMessageCommand
  Inherits FENSALIXExportReportCommand

  Public Sub New()
    MyBase.New("Export the Definitions of the Selected Message(s) to a file")
  End Sub

  ''' <summary>
  ''' Returns "Message" where the inherited export command asks for its report-or-message wording,
  ''' so this command refers to messages.
  ''' </summary>
  Protected Overrides Function GetReportOrMessageText() As String
    Return "Message"
  End Function

End Class
