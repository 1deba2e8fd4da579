' A dialog for editing a pattern and testing sample text against it; the caller reads
' RegularExpressionText after closing, and gets the edited text only if OK was pressed.
Imports EvlaVan.TorbeRel.VallaDor.CCCStringLibrary

Public Class FENSALIXImportDefinitionBuilder_RegEx

    ''' <summary>
    ''' Holds the constructor's text until OK replaces it.
    ''' </summary>
    Private m_strRegEx As String

    Public ReadOnly Property RegularExpressionText() As String
        Get
            Return m_strRegEx
        End Get
    End Property

    Public Sub New(ByVal RegularExpressionText As String, ByVal Description As String)

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        m_strRegEx = RegularExpressionText
        Me.txtRegEx.Text = m_strRegEx

        Me.Text = String.Format("Expression Text Checker - ({0})", Description)
    End Sub

    Private Sub MatchRegEx()
        ' Uses the box's current, unsaved text, so edits can be tried before OK.
        If (DoesTextMatchPattern(Me.txtMatch.Text, Me.txtRegEx.Text)) Then
            Me.txtResults.Text = "YES"
        Else
            Me.txtResults.Text = "NO"
        End If
    End Sub

    Private Sub btnOK_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnOK.Click
        ' Copied only here, so Cancel or closing the window keeps the original text.
        m_strRegEx = Me.txtRegEx.Text
        Me.Close()
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub

    Private Sub btnMatch_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnMatch.Click
        MatchRegEx()
    End Sub

End Class
