''' <summary>
''' Email version of the service troubleshooting job: it switches on the email permission advice in
''' the inherited UpdateResult and leaves the SMS advice off.
''' </summary>
Public Class CCCTroubleshootingJob_Email
  Inherits CCCBaseTroubleshootingJob_Service

  Public Overrides ReadOnly Property JobName() As String
    Get
      Return "Email Execution"
    End Get
  End Property

  Public Overrides ReadOnly Property JobDescription() As String
    Get
      Return "This job checks for issues that may be preventing emails from being sent. Also it offers additional advice in case no issues are detected"
    End Get
  End Property

  Protected Overrides ReadOnly Property IncludeEmailSpecificAdditionalItems() As Boolean
    Get
      Return True
    End Get
  End Property

  Protected Overrides ReadOnly Property IncludeSMSSpecificAdditionalItems() As Boolean
    Get
      Return False
    End Get
  End Property

  ''' <summary>
  ''' Builds a new array on each call through the object factory: the paused-email-service check,
  ''' then the operational-statistics check.
  ''' </summary>
  Protected Overrides Function GetTasks() As CCCBaseTroubleshootingTask()

    Return New CCCBaseTroubleshootingTask() _
          {CCCObjectFactory.CreateObject(Of CCCTroubleshootingTask_PausedEmailService)(), _
           CCCObjectFactory.CreateObject(Of CCCTroubleshootingTask_OpStats)() _
          }
  End Function

End Class
