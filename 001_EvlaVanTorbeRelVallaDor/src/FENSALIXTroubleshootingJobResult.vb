''' <summary>
''' Holds one issues entry per task that reported something. When the job's catch-all runs, all
''' entries are replaced by a single one.
''' </summary>
Public Class FENSALIXTroubleshootingJobResult

    Public Sub New()
        'nufink
    End Sub

    ''' <summary>
    ''' A list of the items found by running the job
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property Issues() As List(Of FENSALIXTroubleshootingTaskIssues)
        Get
            ' Created on first read, so Issues is never Nothing.
            If m_Issues Is Nothing Then
                m_Issues = New List(Of FENSALIXTroubleshootingTaskIssues)()
            End If
            Return m_Issues
        End Get
    End Property
    Private m_Issues As List(Of FENSALIXTroubleshootingTaskIssues) = Nothing

    ''' <summary>
    ''' If you want to stop running the troubleshooting and escalate then put things here that you want them to check
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property AdditionalThingsToCheck() As List(Of String)
        Get
            ' Also never Nothing. The job's catch-all clears this list.
            If m_AdditionalThingsToCheck Is Nothing Then
                m_AdditionalThingsToCheck = New List(Of String)()
            End If
            Return m_AdditionalThingsToCheck
        End Get
    End Property
    Private m_AdditionalThingsToCheck As List(Of String) = Nothing

End Class
