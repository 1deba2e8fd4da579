''' <summary>
''' Supplies the Email service type to the inherited paused-service check.
''' </summary>
Public Class CCCTroubleshootingTask_PausedEmailService
  Inherits CCCBaseTroubleshootingTask_PausedService

  Public Overrides ReadOnly Property TypeOfServiceToCheck() As ServiceType
    Get
      Return ServiceType.Email
    End Get
  End Property

End Class
