''' <summary>
''' Task and script version of the service troubleshooting job; neither advice flag is set, so the
''' inherited UpdateResult adds only the server and generic worker-service items.
''' </summary>
Public Class CCCTroubleshootingJob_TaskScriptExecution
  Inherits CCCBaseTroubleshootingJob_Service

  Public Overrides ReadOnly Property JobName() As String
    Get
      Return "Task/Script Execution"
    End Get
  End Property

  Public Overrides ReadOnly Property JobDescription() As String
    Get
      Return "This job checks for issues that may be preventing tasks or scripts from being run. Also it offers additional advice in case no issues are detected"
    End Get
  End Property

  Protected Overrides ReadOnly Property IncludeEmailSpecificAdditionalItems() As Boolean
    Get
      Return False
    End Get
  End Property

  Protected Overrides ReadOnly Property IncludeSMSSpecificAdditionalItems() As Boolean
    Get
      Return False
    End Get
  End Property

  ''' <summary>
  ''' Besides the paused-task-service and operational-statistics checks, adds a check that the
  ''' number list table holds its expected contents.
  ''' </summary>
  Protected Overrides Function GetTasks() As CCCBaseTroubleshootingTask()

    Return New CCCBaseTroubleshootingTask() _
          {CCCObjectFactory.CreateObject(Of CCCTroubleshootingTask_PausedTaskService)(), _
           CCCObjectFactory.CreateObject(Of CCCTroubleshootingTask_OpStats)(), _
           CCCObjectFactory.CreateObject(Of CCCTroubleshootingTask_TaskServiceMathsNumList)() _
          }
  End Function

End Class
