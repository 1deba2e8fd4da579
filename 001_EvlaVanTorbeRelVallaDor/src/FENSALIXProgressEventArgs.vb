''' <summary>
''' Event arguments that carry an ordered list of progress entries, each a percent and a message.
''' The two-argument constructor adds the first entry, and AddProgress appends further entries after
''' checking that the percent lies within 0 to 100. ProgressList returns the live list itself.
''' </summary>
Public Class FENSALIXProgressEventArgs
    Inherits EventArgs

    Private m_list As New List(Of FENSALIXProgress)

    Public Sub New()
        'Do nothing
    End Sub

    Public Sub New(ByVal ProgressPercent As Byte, ByVal ProgressMessage As String)
        MyBase.New()

        Me.AddProgress(ProgressPercent, ProgressMessage)
    End Sub

    Public Sub AddProgress(ByVal ProgressPercent As Byte, ByVal ProgressMessage As String)
        FENSALIXCheck.CheckWithinRange(0, 100, ProgressPercent, "ProgressPercent")

        Dim p As New FENSALIXProgress(ProgressPercent, ProgressMessage)
        m_list.Add(p)
    End Sub

    Public ReadOnly Property ProgressList As List(Of FENSALIXProgress)
        Get
            Return m_list
        End Get
    End Property

End Class
