''' <summary>
''' Envelope version of the service troubleshooting job; both advice flags are false, so the
''' inherited UpdateResult adds only the server and generic worker-service items.
''' </summary>
Public Class CCCTroubleshootingJob_Envelope
  Inherits CCCBaseTroubleshootingJob_Service

  Public Overrides ReadOnly Property JobName() As String
    Get
      Return "Envelope Execution"
    End Get
  End Property

  Public Overrides ReadOnly Property JobDescription() As String
    Get
      Return "This job checks for issues that may be preventing Envelope messages from being sent. Also it offers additional advice in case no issues are detected"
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
  ''' Each call creates new task objects through the object factory: the paused-envelope-service
  ''' check followed by the operational-statistics check.
  ''' </summary>
  Protected Overrides Function GetTasks() As CCCBaseTroubleshootingTask()

    Return New CCCBaseTroubleshootingTask() _
          {CCCObjectFactory.CreateObject(Of CCCTroubleshootingTask_PausedEnvelopeService)(), _
           CCCObjectFactory.CreateObject(Of CCCTroubleshootingTask_OpStats)() _
          }
  End Function

End Class
