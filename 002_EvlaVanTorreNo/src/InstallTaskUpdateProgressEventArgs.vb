''' <summary>
''' Progress 0 to 100. 
''' </summary>
Public Class InstallTaskUpdateProgressEventArgs
    Private m_Percentage As Double

    Public Property Percentage As Double
        Get
            Return m_Percentage
        End Get
        Set(value As Double)
            m_Percentage = value
        End Set
    End Property

    ''' <summary>
    ''' Progress is stored as given; callers pass 0 to 100.
    ''' </summary>
    Public Sub New(ByVal Progress As Double)
        Me.m_Percentage = Progress
    End Sub

End Class
