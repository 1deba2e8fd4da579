''' <summary>
''' SMS version of the service troubleshooting job; with only the SMS flag set, the inherited
''' UpdateResult reads the modem status row to pick modem or web-service advice.
''' </summary>
Public Class CCCTroubleshootingJob_SMS
  Inherits CCCBaseTroubleshootingJob_Service

  Public Overrides ReadOnly Property JobName() As String
    Get
      Return "SMS Execution"
    End Get
  End Property

  Public Overrides ReadOnly Property JobDescription() As String
    Get
      Return "This job checks for issues that may be preventing SMS messages from being sent. Also it offers additional advice in case no issues are detected"
    End Get
  End Property

  Protected Overrides ReadOnly Property IncludeEmailSpecificAdditionalItems() As Boolean
    Get
      Return False
    End Get
  End Property

  Protected Overrides ReadOnly Property IncludeSMSSpecificAdditionalItems() As Boolean
    Get
      Return True
    End Get
  End Property

  ''' <summary>
  ''' Three tasks, each created through the object factory: the paused-SMS-service check, the
  ''' operational-statistics check and the SMS-service-accessibility check.
  ''' </summary>
  Protected Overrides Function GetTasks() As CCCBaseTroubleshootingTask()

    Return New CCCBaseTroubleshootingTask() _
          {CCCObjectFactory.CreateObject(Of CCCTroubleshootingTask_PausedSMSService)(), _
           CCCObjectFactory.CreateObject(Of CCCTroubleshootingTask_OpStats)(), _
           CCCObjectFactory.CreateObject(Of CCCTroubleshootingTask_SMSServiceAccessible)() _
          }
  End Function

End Class
