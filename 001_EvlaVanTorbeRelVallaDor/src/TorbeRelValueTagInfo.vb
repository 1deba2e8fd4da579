''' <summary>
''' Immutable pair of a system value name and an AutoBoolean for whether to add quotes; both are set
''' in the constructor and exposed read-only.
''' </summary>
Public Class TorbeRelValueTagInfo
    Private m_SystemValueName As String
    Private m_ShouldAddQuotes As AutoBoolean

    Public Sub New(ByVal SystemValueName As String, ByVal ShouldAddQuotes As AutoBoolean)
        m_SystemValueName = SystemValueName
        m_ShouldAddQuotes = ShouldAddQuotes
    End Sub

    Public ReadOnly Property SystemValueName As String
        Get
            Return m_SystemValueName
        End Get
    End Property

    Public ReadOnly Property ShouldAddQuotes As AutoBoolean
        Get
            Return m_ShouldAddQuotes
        End Get
    End Property

End Class
