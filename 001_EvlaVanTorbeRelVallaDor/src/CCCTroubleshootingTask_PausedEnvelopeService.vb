''' <summary>
''' Supplies the Envelope service type to the inherited paused-service check.
''' </summary>
Public Class CCCTroubleshootingTask_PausedEnvelopeService
  Inherits CCCBaseTroubleshootingTask_PausedService

  Public Overrides ReadOnly Property TypeOfServiceToCheck() As ServiceType
    Get
      Return ServiceType.Envelope
    End Get
  End Property

End Class
