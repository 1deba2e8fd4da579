''' <summary>
''' Supplies the TasksAndScripts service type to the inherited paused-service check.
''' </summary>
Public Class CCCTroubleshootingTask_PausedTaskService
  Inherits CCCBaseTroubleshootingTask_PausedService

  Public Overrides ReadOnly Property TypeOfServiceToCheck() As ServiceType
    Get
      Return ServiceType.TasksAndScripts
    End Get
  End Property

End Class
