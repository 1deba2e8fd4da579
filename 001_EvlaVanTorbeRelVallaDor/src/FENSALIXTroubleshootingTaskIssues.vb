''' <summary>
''' Hold the details of the result of running a troubleshooting task including detailed broken rules information
''' </summary>
''' <remarks></remarks>
Public Class FENSALIXTroubleshootingTaskIssues

    ''' <summary>
    ''' Severity starts as strict. The task's Execute later forces any level other than warning
    ''' or strict back to strict.
    ''' </summary>
    Public Sub New()
        'nufink
    End Sub

    ''' <summary>
    ''' The name of the test that was run
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property TaskName As String = Nothing

    ''' <summary>
    ''' Whether this is an error or something less severe
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property Severity As EnforcementLevel = EnforcementLevel.StrictEnforcement

    ''' <summary>
    ''' If there is a help topic to display relevant to the issue then here is it's ID
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property HelpTopicID As Guid? = Nothing

    ''' <summary>
    ''' If there is any specific advice to fix the issue then here is it
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property AdviceToFix As String = Nothing

    ''' <summary>
    ''' All the issues revealed by running the task
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property BrokenRules As FENSALIXBrokenRulesList
        Get
            ' Created on first read, so BrokenRules is never Nothing and callers can Add
            ' without checking.
            If m_BrokenRules Is Nothing Then
                m_BrokenRules = New FENSALIXBrokenRulesList()
            End If
            Return m_BrokenRules
        End Get
    End Property
    Private m_BrokenRules As FENSALIXBrokenRulesList = Nothing

End Class
