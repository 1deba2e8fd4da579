''' <summary>
''' Supplies the SMS service type to the inherited paused-service check.
''' </summary>
Public Class CCCTroubleshootingTask_PausedSMSService
  Inherits CCCBaseTroubleshootingTask_PausedService

  Public Overrides ReadOnly Property TypeOfServiceToCheck() As ServiceType
    Get
      Return ServiceType.SMS
    End Get
  End Property

End Class
