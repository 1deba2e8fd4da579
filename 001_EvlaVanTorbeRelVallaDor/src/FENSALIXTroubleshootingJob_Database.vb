''' <summary>
''' Supplies the base troubleshooting job with a fixed name and description and, through GetTasks,
''' two database check tasks, one for reports and one for messages.
''' </summary>
Public Class FENSALIXTroubleshootingJob_Database
    Inherits FENSALIXBaseTroubleshootingJob

#Region " Overriden Properties "

    Public Overrides ReadOnly Property JobDescription As String
        Get
            Return "This job checks for database integrity issues"
        End Get
    End Property

    Public Overrides ReadOnly Property JobName As String
        Get
            Return "Check Database Integrity"
        End Get
    End Property

#End Region

#Region " Get Tasks "

    ''' <summary>
    ''' Both tasks are obtained from FENSALIXObjectFactory.CreateObject rather than built directly,
    ''' and the returned array always holds exactly two elements.
    ''' </summary>
    Protected Overrides Function GetTasks() As FENSALIXBaseTroubleshootingTask()
        ' Reports are checked before messages. New task objects are built on every call.
        Return {FENSALIXObjectFactory.CreateObject(Of FENSALIXTroubleshootingTask_Database_CheckReports)(), FENSALIXObjectFactory.CreateObject(Of FENSALIXTroubleshootingTask_Database_CheckMessages)()}
    End Function

#End Region

End Class
