''' <summary>
''' Holds one word found during spell checking: its original text, its inclusive start and end
''' indexes, whether it is misspelled, and the action to take on it (leave it, delete it, or replace
''' it with ReplacementWord). A new item starts as not misspelled, with action LeaveAsIs and an
''' empty replacement, and the constructor rejects an empty word. WordLength is end minus start plus
''' one, so start 4 and end 8 give 5. IsReplaced is true only when the action is Replace and the
''' replacement has non-whitespace text, so Replace with a blank replacement reads as not replaced.
''' The indexes stay writable after construction and WordLength follows them.
''' ReplacementWordIsFormatted is only stored here.
''' </summary>
Public Class FENSALIXSpellCheckWordItem

    Public Enum FENSALIXWordAction
        LeaveAsIs
        Delete
        Replace
    End Enum

    Public Sub New(ByVal strOriginalWord As String, ByVal intWordStartIndex As Integer, ByVal intWordEndIndex As Integer)
        FENSALIXCheck.CheckCondition(Len(strOriginalWord) > 0, "strOriginalWord cannot be blank")

        m_strOriginalWord = strOriginalWord
        m_intWordStartIndex = intWordStartIndex
        m_intWordEndIndex = intWordEndIndex
        m_strReplacementWord = ""
        m_blnIsMispelled = False
        m_WordAction = FENSALIXWordAction.LeaveAsIs
    End Sub

    Public ReadOnly Property WordLength() As Integer
        Get
            Return m_intWordEndIndex - m_intWordStartIndex + 1
        End Get
    End Property

    Public ReadOnly Property OriginalWord() As String
        Get
            Return m_strOriginalWord
        End Get
    End Property

    Public Property ReplacementWord() As String
        Get
            Return m_strReplacementWord
        End Get
        Set(ByVal Value As String)
            m_strReplacementWord = Value
        End Set
    End Property

    Public Property ReplacementWordIsFormatted As Boolean

    Public ReadOnly Property IsReplaced() As Boolean
        Get
            Return m_WordAction = FENSALIXWordAction.Replace AndAlso m_strReplacementWord IsNot Nothing AndAlso m_strReplacementWord.Trim.Length > 0
        End Get
    End Property

    Public Property IsMispelled() As Boolean
        Get
            Return m_blnIsMispelled
        End Get
        Set(ByVal Value As Boolean)
            m_blnIsMispelled = Value
        End Set
    End Property

    Public Property WordAction() As FENSALIXWordAction
        Get
            Return m_WordAction
        End Get
        Set(ByVal Value As FENSALIXWordAction)
            m_WordAction = Value
        End Set
    End Property

    Public Property WordStartIndex() As Integer
        Get
            Return m_intWordStartIndex
        End Get
        Set(ByVal Value As Integer)
            m_intWordStartIndex = Value
        End Set
    End Property

    Public Property WordEndIndex() As Integer
        Get
            Return m_intWordEndIndex
        End Get
        Set(ByVal Value As Integer)
            m_intWordEndIndex = Value
        End Set
    End Property

    Private m_strOriginalWord As String = ""
    Private m_strReplacementWord As String = ""
    Private m_blnIsMispelled As Boolean = False
    Private m_WordAction As FENSALIXWordAction = FENSALIXWordAction.LeaveAsIs
    Private m_intWordStartIndex As Integer = 0
    Private m_intWordEndIndex As Integer = 0

End Class
