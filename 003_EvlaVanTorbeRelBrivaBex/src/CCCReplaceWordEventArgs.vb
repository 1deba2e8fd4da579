''' <summary>
''' Spelling event data that adds a replacement word to the word and positions held by the base,
''' fixed at construction and read-only afterwards.
''' </summary>
Public Class CCCReplaceWordEventArgs
    Inherits CCCSpellingEventArgs

    Private m_ReplacementWord As String

    Public Sub New(ByVal ReplacementWord As String, ByVal Word As String, ByVal WordIndex As Integer, ByVal TextIndex As Integer)
        MyBase.New(Word, WordIndex, TextIndex)
        Me.m_ReplacementWord = ReplacementWord
    End Sub

    Public ReadOnly Property ReplacementWord() As String
        Get
            Return m_ReplacementWord
        End Get
    End Property
End Class
