''' <summary>
''' A value that each thread holds for itself: a thread reads only what it set, and Nothing
''' (the default of T) before that. The name says which shared field the value belongs to.
''' </summary>
Public Class FENSALIXThreadLocal(Of T)
    Private ReadOnly m_Name As String
    Private ReadOnly m_Values As New System.Threading.ThreadLocal(Of T)

    Public Sub New(Name As String)
        m_Name = Name
    End Sub

    Public ReadOnly Property Name As String
        Get
            Return m_Name
        End Get
    End Property

    Public Property Value As T
        Get
            Return m_Values.Value
        End Get
        Set(value As T)
            m_Values.Value = value
        End Set
    End Property
End Class
