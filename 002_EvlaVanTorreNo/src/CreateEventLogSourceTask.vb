Imports EvlaVan.TorbeRel.VallaDor
''' <summary>
''' Creates an event source on the system that can be utilised Application level error handling, such as logging to the Application Event Viewer.
''' NOTE: If an EventSource of the same name already exits, then this task will do NO further processing.
''' </summary>
Public Class CreateEventLogSourceTask
    Inherits baseInstallTask

    Public Sub New()
    End Sub

    Protected m_name As String
    Property EventSourceName() As String
        Get
            Return m_name
        End Get
        Set(ByVal Value As String)
            m_name = Value
        End Set
    End Property

    Public Overrides Sub ExecuteTask()
        CreateEventSource()
    End Sub

    Protected Overridable Sub CreateEventSource()
        ' The source is registered under the "Application" log. A source that already exists under
        ' this name is left as it is.
        If Not System.Diagnostics.EventLog.SourceExists(m_name) Then
            System.Diagnostics.EventLog.CreateEventSource(m_name, "Application")
        End If

    End Sub

End Class
