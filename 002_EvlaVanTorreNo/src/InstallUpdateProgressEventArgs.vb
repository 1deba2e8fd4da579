''' <summary>
''' Carries an install progress report: a percentage held as a Double and the name of the task it
''' refers to, both set by the constructor and changeable through properties.
''' </summary>
Public Class InstallUpdateProgressEventArgs
    Private m_Percentage As Double
    Private m_TaskName As String

    Public Property Percentage() As Double
        Get
            Return m_Percentage
        End Get
        Set(ByVal Value As Double)
            m_Percentage = Value
        End Set
    End Property


    Public Property TaskName() As String
        Get
            Return m_TaskName
        End Get
        Set(ByVal Value As String)
            m_TaskName = Value
        End Set
    End Property

    Public Sub New(ByVal Progress As Double, ByVal TaskName As String)
        m_Percentage = Progress
        m_TaskName = TaskName
    End Sub
End Class
