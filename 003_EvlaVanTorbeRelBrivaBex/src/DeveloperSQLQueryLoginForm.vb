' Gates a developer SQL query feature behind a challenge-response check. On load a verifier is
' built from the embedded public key, and a challenge is generated and shown. The user copies the
' challenge out, pastes back a response, and OK verifies that response against the stored
' challenge. Each OK attempt, whether it passes, fails or throws, clears the response and issues a
' fresh challenge. Callers read IsAuthenticated and AllowDeveloperSQLQueryFullAccess after the
' form closes.
Imports EvlaVan.TorbeRel.VallaDor
Imports EvlaVan.TorbeRel.VallaDor.FENSALIXSecureKeyVerifyGenerate
Imports EvlaVan.TorbeRel.VallaDor.FENSALIXSecureKeyRSAKey

Public Class DeveloperSQLQueryLoginForm
    Inherits CCCbaseForm

    Private Const cstrPublicRSAKey As String = "jxQT85fc+0mMFyUMtgsZfQYCAAAApAAAUlNBMQAQAAABAAEAP5I/Yxfh+Zqzv/NUBwhLXafvPnm6zEsUffB6r9Vixn4XQSqJz/16RiTelJPx9yTy9LlANRvfVGXovhvEWZBSesgfzbvlvkR15C20Q2crBtkThgbBr3PO+ZmH4Bws+BpYRnis6PqVx7AVRmgh8CacNO0jvg0V98wgsSiD1J+H+eON8IqfCbbVzZtDRCgXfQx22ooLOPXKwGIUElKOqXaieuT5HayMIQxPorZDJzBelqDWoTPeh8k0sjyX7zPQ7VtHQ1PBP04jvItJDpY+Y1XA99PLERauR0OqlYJlwTglq/CPTxcPwRAN5livZI+NBS8s2PZAW0TouFnJRUsB2tNAu1+DtCGoR9vOoD5WNVKH09HvPHWPujHL+UWxN7SfS7gnt9+3CSLeyR7ovakfliHWsBGmjD6L+DgFh9w9rBXXh6pTS+cN4ZQCrP5W8X+75w386eI8MKEnf3BZDjVu/nYSKNRiku/p6eiyL9hW40mfNOBjhrBRJRrVaLcgjfO/Ss5HHeqg4Mlxzp7Zm0oY+u5CJAs/dft2VT+i2l7BYF3J7nWP8u5KLIz0k95dHBCtJyeMdQ/XKxKXtNyMaRmZaBpwO7IqG8YS0AHiBA0gtzQcG2IgDX5QaJDw10Qs5+PZ20AZbzJJayjq/p/DstFjg8X6l+UeWUdafDjpBbFE6FL4OZcA"

    Private m_SecureKey As FENSALIXSecureKeyVerifyGenerate
    Private m_blnIsAuthenticated As Boolean = False
    Private m_blnAllowDeveloperSQLQueryFullAccess As Boolean = False
    ''' <summary>
    ''' The challenge last issued; VerifyResponse is given this field rather than txtChallenge.Text.
    ''' </summary>
    Private m_strChallenge As String
    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        chkAllowDeveloperSQLQueryFullAccess.Visible = FENSALIXFeatures.AllowDeveloperSQLQueryFullAccess
        ' Starts unchecked every time, so full access has to be chosen on each login.
        chkAllowDeveloperSQLQueryFullAccess.Checked = False
    End Sub

    Protected Overrides Sub OnLoad(e As EventArgs)

        MyBase.OnLoad(e)
        Try
            ' If building the verifier or the first challenge throws, the error is shown and the
            ' form closes with IsAuthenticated False.
            m_SecureKey = CreateClientVerifier(New FENSALIXSecureKeyRSAKey(cstrPublicRSAKey, False))
            SetChallenge()
        Catch ex As Exception
            FENSALIXMessagePresentation.ShowMessage(ex.Message, "Error", Me, Me, MessageIconType.ErrorMessage, MessageType.DialogMessage)
            m_blnIsAuthenticated = False
            Me.Close()

        End Try
    End Sub

    Public ReadOnly Property IsAuthenticated As Boolean
        Get
            Return m_blnIsAuthenticated
        End Get
    End Property

    Public ReadOnly Property AllowDeveloperSQLQueryFullAccess As Boolean
        Get
            Return m_blnAllowDeveloperSQLQueryFullAccess
        End Get
    End Property

    Private Sub SetChallenge()
        m_strChallenge = m_SecureKey.GenerateChallenge()
        txtChallenge.Text = m_strChallenge
    End Sub

    Protected Overrides Sub OnShown(e As EventArgs)
        MyBase.OnShown(e)
        txtResponse.Focus()
    End Sub

    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        ' AllowDeveloperSQLQueryFullAccess is left as it is here; it only becomes True through a
        ' successful OK.
        m_blnIsAuthenticated = False
        Me.Close()

    End Sub

    Private Sub btnCopyChallenge_Click(sender As Object, e As EventArgs) Handles btnCopyChallenge.Click
        My.Computer.Clipboard.SetText(txtChallenge.Text)
        Call FENSALIXMessagePresentation.ShowMessage("Challenge copied to clipboard", "Challenge Copied", Me, btnCopyChallenge, MessageIconType.InfoMessage, MessageType.FadingMessage)
    End Sub

    Private Sub btnOK_Click(sender As Object, e As EventArgs) Handles btnOK.Click
        Try
            ' Input and buttons are locked while verifying, so the response can't be edited and a
            ' second click can't be handled mid-check.
            txtResponse.ReadOnly = True
            btnOK.Enabled = False
            btnCopyChallenge.Enabled = False
            btnCancel.Enabled = False

            If m_SecureKey.VerifyResponse(m_strChallenge, txtResponse.Text) Then
                m_blnIsAuthenticated = True
                ' The feature flag is checked again here, so a checked box still gives False when
                ' the feature is off.
                If FENSALIXFeatures.AllowDeveloperSQLQueryFullAccess Then
                    m_blnAllowDeveloperSQLQueryFullAccess = chkAllowDeveloperSQLQueryFullAccess.Checked
                Else
                    m_blnAllowDeveloperSQLQueryFullAccess = False
                End If
            Else
                FENSALIXMessagePresentation.ShowMessage("The response was not valid", "Access Denied", Me, btnOK, MessageIconType.ErrorMessage, MessageType.DialogMessage)

            End If
        Catch ex As Exception
            FENSALIXMessagePresentation.ShowMessage(ex.Message, "Error", Me, btnOK, MessageIconType.ErrorMessage, MessageType.DialogMessage)
        Finally
            ' Zero "out" the response
            txtResponse.Text = ""
            ' This Finally runs on every outcome, so the form is always ready for another attempt.
            ' Because a new challenge replaces m_strChallenge, each response is checked only
            ' against the challenge shown when it was entered.
            txtResponse.ReadOnly = False
            btnOK.Enabled = True
            btnCopyChallenge.Enabled = True
            btnCancel.Enabled = True
            ' Regenerate the challenge
            SetChallenge()
            txtResponse.Focus()
        End Try
        ' Closing waits until after the Finally block, so a failed or errored attempt leaves the
        ' form open with the new challenge.
        If m_blnIsAuthenticated Then
            Me.Close()

        End If
    End Sub

End Class
