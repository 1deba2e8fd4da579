''' <summary>
''' Dialog for editing three settings of the spelling checker passed to the constructor. Loading
''' copies the checker's current values into the controls. OK writes them back and closes the form.
''' Closing any other way leaves the checker unchanged.
''' </summary>
Public Class FENSALIXSpellingOptions

    Sub New(ByRef Spell As FENSALIXSpelling)
        ' The reference is stored before the form loads because the Load handler reads from it.
        m_SpellChecker = Spell

        ' This call is required by the Windows Form Designer.
        InitializeComponent()
    End Sub

    Private m_SpellChecker As FENSALIXSpelling = Nothing

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        m_SpellChecker.IgnoreWordsWithDigits = chkIgnoreWordsWithDigits.Checked
        m_SpellChecker.IgnoreAllCapsWords = chkIgnoreWordsInAllUpperCase.Checked
        m_SpellChecker.MaxSuggestions = intMaxSuggestionCount.Value
        Me.Close()
    End Sub

    Private Sub FENSALIXSpellingOptions_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        chkIgnoreWordsWithDigits.Checked = m_SpellChecker.IgnoreWordsWithDigits
        chkIgnoreWordsInAllUpperCase.Checked = m_SpellChecker.IgnoreAllCapsWords
        intMaxSuggestionCount.Value = m_SpellChecker.MaxSuggestions
    End Sub
End Class
