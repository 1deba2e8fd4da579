' Implements a two-factor verification dialog that checks the entered code for the current user
' and closes with OK on success. A link resends a code, and Cancel closes with Cancel, so the
' caller reads DialogResult to tell the outcomes apart.
Imports EvlaVan.TorbeRel.VallaDor

Public Class FENSALIXTwoFactorAuthentication

#Region " Private Sub FENSALIXTwoFactorAuthentication_Load(..) Handles MyBase.Load ... End Sub "
    Private Sub FENSALIXTwoFactorAuthentication_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
    End Sub
#End Region

#Region " Private Sub btnVerify_Click(..) Handles btnVerify.Click ... End Sub "
    Private Sub btnVerify_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnVerify.Click
        ' Blank input is rejected before any verification call, which leaves the dialog open with
        ' an error anchored on the code box.
        If FENSALIXBlankLibrary.IsBlank(txtAuthenticationCode.Text) = False Then
            Dim strCurrentUser As String = EvlaVan.TorbeRel.VallaDor.CCCAuthenticationLibrary.GetCurrentUserName(Nothing)
            ' The current user name is resolved to a user object, and the entered text is passed
            ' on unchanged.
            Dim blnIsVerified As Boolean = EvlaVan.TorbeRel.VallaDor.FENSALIXTwoFactorAuthenticationLibrary.VerifyVerificationCode(New EvlaVan.TorbeRel.VallaDor.CCCAuthenticationLibrary().GetUserFromFullUserName(strCurrentUser), txtAuthenticationCode.Text)

            If blnIsVerified Then
                Me.DialogResult = Windows.Forms.DialogResult.OK
                Me.Close()
            Else
                ' A wrong code keeps the dialog open so the user can retry or request a resend.
                FENSALIXMessagePresentation.ShowMessage("Invalid Verification Code", "Invalid Code", Me, txtAuthenticationCode, MessageIconType.ErrorMessage, MessageType.PersistantMessage)
            End If
        Else
            FENSALIXMessagePresentation.ShowMessage("'Verification Code' cannot be blank", "Blank Code", Me, txtAuthenticationCode, MessageIconType.ErrorMessage, MessageType.PersistantMessage)
        End If
    End Sub
#End Region

#Region " Private Sub lblResend_LinkClicked(..) Handles lblResend.LinkClicked ... End Sub "
    Private Sub lblResend_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles lblResend.LinkClicked

        ' Resend looks up the user row for the current name and sends a code to it, and the dialog
        ' stays open.
        Dim rowUser As FENSALIX_SystemUserRow = FENSALIX_SystemUserDataTable.FindUserRow(FENSALIXAuthenticationLibrary.GetCurrentUserName(Nothing))
        EvlaVan.TorbeRel.VallaDor.FENSALIXTwoFactorAuthenticationLibrary.SendVerificationCode(rowUser)
    End Sub
#End Region

#Region " Private Sub btnCancel_Click(..) Handles btnCancel.Click ... End Sub "
    Private Sub btnCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub
#End Region

End Class
