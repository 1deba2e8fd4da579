Imports EvlaVan.TorbeRel.VallaDor

''' <summary>
''' Logs the user on at start-up: with Windows login in use the Windows user is tried first;
''' when that fails and application login may be used as a fallback (or Windows login is not in
''' use), the log-on form asks for a user name and password.
''' </summary>
Public Class CCCWinLoginLibrary

    ''' <summary>
    ''' True when a user is logged on.
    ''' </summary>
    Public Shared Function Login() As Boolean
        If CCCAuthenticationLibrary.GetUseWindowsLogin() AndAlso Not CCCAuthenticationLibrary.GetUseLDAP() Then
            Dim BrokenRules As CCCBrokenRulesList = CCCAuthenticationLibrary.LoginWindowsUserIfValid()
            If BrokenRules.IsAllValid Then Return True
            If Not CCCAuthenticationLibrary.GetAllowApplicationLoginFallback() Then
                FENSALIXMessagePresentation.ShowValidationMessage(BrokenRules, "Log On", Nothing, Nothing)
                Return False
            End If
        End If

        Using frm As New FENSALIXLoginForm
            Return frm.ShowDialog() = DialogResult.OK
        End Using
    End Function

End Class
