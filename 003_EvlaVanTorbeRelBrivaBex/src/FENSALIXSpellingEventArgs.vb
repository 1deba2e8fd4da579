''' <summary>
''' Raised by FENSALIXSpelling when the suggestion form finishes; IsComplete says whether the
''' checked text is to be used.
''' </summary>
Public Class FENSALIXSpellingCompleteEventArgs
    Inherits EventArgs

    Public Sub New(ByVal IsComplete As Boolean)
        m_blnIsComplete = IsComplete
    End Sub

    Private ReadOnly m_blnIsComplete As Boolean
    Public ReadOnly Property IsComplete As Boolean
        Get
            Return m_blnIsComplete
        End Get
    End Property
End Class

''' <summary>
''' Lets a host write the checked text back itself: set Handled, or change Text for the default
''' write.
''' </summary>
Public Class FENSALIXSpellCheckSetTextToSourceEventArgs
    Inherits EventArgs

    Public Sub New(ByVal SourceControl As System.Windows.Forms.Control)
        m_SourceControl = SourceControl
    End Sub

    Private ReadOnly m_SourceControl As System.Windows.Forms.Control
    Public ReadOnly Property SourceControl As System.Windows.Forms.Control
        Get
            Return m_SourceControl
        End Get
    End Property

    Public Property Text As String
    Public Property Handled As Boolean
End Class

''' <summary>
''' Lets a host replace the caption the spell check button and messages show for a field.
''' </summary>
Public Class FENSALIXSpellCheckGetSpellCheckFieldCaptionEventArgs
    Inherits EventArgs

    Public Sub New(ByVal SourceControl As System.Windows.Forms.Control)
        m_SourceControl = SourceControl
    End Sub

    Private ReadOnly m_SourceControl As System.Windows.Forms.Control
    Public ReadOnly Property SourceControl As System.Windows.Forms.Control
        Get
            Return m_SourceControl
        End Get
    End Property

    Public Property Caption As String
End Class

''' <summary>
''' A word of the checked text: the word, its number in the word list and its position in the text.
''' </summary>
Public Class CCCSpellingEventArgs
    Inherits EventArgs

    Public Sub New(ByVal Word As String, ByVal WordIndex As Integer, ByVal TextIndex As Integer)
        m_strWord = Word
        m_intWordIndex = WordIndex
        m_intTextIndex = TextIndex
    End Sub

    Private ReadOnly m_strWord As String
    Private ReadOnly m_intWordIndex As Integer
    Private ReadOnly m_intTextIndex As Integer

    Public ReadOnly Property Word As String
        Get
            Return m_strWord
        End Get
    End Property

    Public ReadOnly Property WordIndex As Integer
        Get
            Return m_intWordIndex
        End Get
    End Property

    Public ReadOnly Property TextIndex As Integer
        Get
            Return m_intTextIndex
        End Get
    End Property
End Class

''' <summary>
''' One phonetic rule as FENSALIXPhoneticUtility.EncodeRule reads it: per character code, the bits
''' of the condition positions it may fill; the anchors, the characters it consumes and its
''' priority.
''' </summary>
Public Class FENSALIXPhoneticRule
    Public Condition(255) As Integer
    Public ConditionCount As Integer
    Public ConsumeCount As Integer
    Public BeginningOnly As Boolean
    Public EndOnly As Boolean
    Public ReplaceMode As Boolean
    Public Priority As Integer
End Class
