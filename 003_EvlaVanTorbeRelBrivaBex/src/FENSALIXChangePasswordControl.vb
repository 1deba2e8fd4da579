' Lays out a password-change panel with an optional current-password box, two new-password boxes
' and an optional strength bar, and turns what is typed into a FENSALIXChangePasswordInfo. Typing
' in the first new-password box scores the text with
' FENSALIXChangePasswordLibrary.GetPasswordScore, maps the score to a level through the shared
' m_PasswordSecurityLevel and recolours the bar; typing in either box raises NewPasswordChanged.
' TryGetPasswordInfo runs its checks in a fixed order and asks the host, through
' CheckCurrentPassword, to judge the current password. Failures go into m_BrokenRules, which
' ValidatePassword also fills and GetLastBrokenRules exposes. The Display properties call
' RefreshForm to restack the visible rows.
Imports EvlaVan.TorbeRel.VallaDor
Imports EvlaVan.TorbeRel.BrivaBex.FENSALIXChangePasswordLibrary

''' <summary>
''' Collects a current password and a new password entered twice, and shows the new password's
''' strength. It builds a FENSALIXChangePasswordInfo only when every enabled check passes.
''' </summary>
Public Class FENSALIXChangePasswordControl

    ''' <summary>
    ''' When True, TryGetPasswordInfo rejects a new password whose score maps to the Insecure level
    ''' instead of only warning about it.
    ''' </summary>
    Private m_RequireSecurePassword As Boolean = False

    ''' <summary>
    ''' When True, an Insecure or Warning level makes TryGetPasswordInfo ask the user before
    ''' accepting the password, and records a warning-level rule if it is accepted.
    ''' </summary>
    Private m_WarnIfPasswordMayBeInsecure As Boolean = False

    Public Property WarnIfPasswordMayBeInsecure() As Boolean
        Get
            Return m_WarnIfPasswordMayBeInsecure
        End Get
        Set(ByVal value As Boolean)
            m_WarnIfPasswordMayBeInsecure = value
        End Set
    End Property

    Public Property RequireSecurePassword() As Boolean
        Get
            Return m_RequireSecurePassword
        End Get
        Set(ByVal value As Boolean)
            m_RequireSecurePassword = value
        End Set
    End Property

    ''' <summary>
    ''' Both default to True, so a new control shows the current-password row and the strength bar;
    ''' setting them through the properties restacks the rows via RefreshForm.
    ''' </summary>
    Private m_DisplayCurrentPassword As Boolean = True
    Private m_DisplayPasswordStrength As Boolean = True

    ''' <summary>
    ''' Holds the warning and error score thresholds behind PasswordScoreWarningLevel and
    ''' PasswordScoreErrorLevel, and converts a raw score to a FENSALIXPasswordScoreLevel for both
    ''' the bar and the checks.
    ''' </summary>
    Private m_PasswordSecurityLevel As New FENSALIXPasswordSecurityLevel

    ''' <summary>
    ''' ValidatePassword and TryGetPasswordInfo both clear and refill this one list, so
    ''' GetLastBrokenRules reports only whichever of them ran last.
    ''' </summary>
    Private m_BrokenRules As New FENSALIXBrokenRulesList

    ''' <summary>
    ''' Vertical gap in pixels that RefreshForm leaves between stacked rows.
    ''' </summary>
    Private Const cSpacing = 6

    Public Delegate Sub CheckCurrentPasswordEventHandler(ByVal sender As Object, ByVal e As FENSALIXPasswordChangeCheckOldPasswordEventArgs)
    Public Delegate Sub NewPasswordChangedEventHandler(ByVal sender As Object, ByVal e As EventArgs)

    ''' <summary>
    ''' Raised only while the current-password row is displayed. A handler sets OldPasswordIsOK to
    ''' False to reject the password; with no handler the args keep their default of True, so the
    ''' check passes.
    ''' </summary>
    Public Event CheckCurrentPassword As CheckCurrentPasswordEventHandler
    Public Event NewPasswordChanged As NewPasswordChangedEventHandler

    Public Sub SetCurrentPassword(ByVal strPassword As String)
        txtCurrentPassword.Text = strPassword
    End Sub

    ''' <summary>
    ''' Filling both boxes with the same text lets the match check in TryGetPasswordInfo pass; each
    ''' box's TextChanged handler may then raise NewPasswordChanged, once per box.
    ''' </summary>
    Public Sub SetNewAndConfirmPassword(ByVal strPassword As String)
        txtPassword1.Text = strPassword
        txtPassword2.Text = strPassword
    End Sub

    Public Function GetLastBrokenRules() As FENSALIXBrokenRulesList
        Return m_BrokenRules
    End Function

    ''' <summary>
    ''' Returns the first box's text as typed, without running any checks.
    ''' </summary>
    Public Function GetNewPassword() As String
        Return txtPassword1.Text
    End Function

    ''' <summary>
    ''' Runs only the library's rule check on the first box; the confirm box, the current password
    ''' and the strength score are ignored.
    ''' </summary>
    Public Function ValidatePassword() As FENSALIXBrokenRulesList
        m_BrokenRules.Clear()

        m_BrokenRules.AppendRules(FENSALIXAuthenticationLibrary.ValidatePassword(txtPassword1.Text))

        Return m_BrokenRules
    End Function

    ''' <summary>
    ''' Checks run in this order: current password, match, required security, then warning. Each
    ''' strict failure records one StrictEnforcement rule, optionally shows an error and returns
    ''' Nothing, so at most one strict rule is ever recorded. When CallingControl is given, the
    ''' message is anchored to it instead of the offending text box. SuppressErrorMessages hides the
    ''' dialogs, but the rules are still recorded.
    ''' </summary>
    Public Function TryGetPasswordInfo(ByVal CallingControl As Control, ByVal SuppressErrorMessages As Boolean) As FENSALIXChangePasswordInfo
        m_BrokenRules.Clear()
        If m_DisplayCurrentPassword = True Then

            Dim CheckOld As New FENSALIXPasswordChangeCheckOldPasswordEventArgs(txtCurrentPassword.Text)
            RaiseEvent CheckCurrentPassword(Me, CheckOld)

            If CheckOld.OldPasswordIsOK = False Then
                Dim strMessage As String = "The current password you entered was not valid"
                If SuppressErrorMessages = False Then
                    If CallingControl Is Nothing Then
                        FENSALIXMessagePresentation.ShowMessage(strMessage, "Invalid Password", Me.FindForm, txtCurrentPassword, MessageIconType.ErrorMessage)
                    Else
                        FENSALIXMessagePresentation.ShowMessage(strMessage, "Invalid Password", Me.FindForm, CallingControl, MessageIconType.ErrorMessage)
                    End If
                End If
                m_BrokenRules.Add(strMessage, EnforcementLevel.StrictEnforcement)
                Return Nothing
            End If
        End If

        If txtPassword1.Text <> txtPassword2.Text Then
            Dim strMessage As String = "The new passwords you entered did not match"
            If SuppressErrorMessages = False Then
                If CallingControl Is Nothing Then
                    FENSALIXMessagePresentation.ShowMessage(strMessage, "New Passwords Did Not Match", Me.FindForm, txtPassword1, MessageIconType.ErrorMessage)
                Else
                    FENSALIXMessagePresentation.ShowMessage(strMessage, "New Passwords Did Not Match", Me.FindForm, CallingControl, MessageIconType.ErrorMessage)
                End If
            End If
            m_BrokenRules.Add(strMessage, EnforcementLevel.StrictEnforcement)
            Return Nothing
        End If

        ' The score is computed once and reused for both security checks and for the returned
        ' info, so all of them judge the same value.
        Dim bytPasswordScore As Byte = FENSALIXChangePasswordLibrary.GetPasswordScore(txtPassword1.Text)
        If m_RequireSecurePassword = True AndAlso m_PasswordSecurityLevel.GetPasswordSecurityLevel(bytPasswordScore) = FENSALIXChangePasswordLibrary.FENSALIXPasswordScoreLevel.Insecure Then
            Dim strMessage As String = "The new password you chose was not secure enough. It is recommended that passwords are 9 characters or more and contain a mix of letters (upper case and lower case), numbers and symbols"
            If SuppressErrorMessages = False Then
                If CallingControl Is Nothing Then
                    FENSALIXMessagePresentation.ShowMessage(strMessage, "New Password Insecure", Me.FindForm, txtPassword1, MessageIconType.ErrorMessage)
                Else
                    FENSALIXMessagePresentation.ShowMessage(strMessage, "New Password Insecure", Me.FindForm, CallingControl, MessageIconType.ErrorMessage)
                End If
            End If
            m_BrokenRules.Add(strMessage, EnforcementLevel.StrictEnforcement)
            Return Nothing
        End If

        If m_WarnIfPasswordMayBeInsecure = True Then
            ' Insecure can only reach this point when RequireSecurePassword is False, because the
            ' previous check would otherwise already have returned.
            If m_PasswordSecurityLevel.GetPasswordSecurityLevel(bytPasswordScore) = FENSALIXChangePasswordLibrary.FENSALIXPasswordScoreLevel.Insecure OrElse m_PasswordSecurityLevel.GetPasswordSecurityLevel(bytPasswordScore) = FENSALIXChangePasswordLibrary.FENSALIXPasswordScoreLevel.Warning Then
                Dim strMessage As String = "The new password you chose may not secure enough. It is recommended that passwords are 9 characters or more and contain a mix of letters (upper case and lower case), numbers and symbols. Would you like to use this password anyway?"
                ' With messages suppressed, the question is skipped and the password is accepted
                ' with a warning rule. Declining in the dialog returns Nothing before any rule is
                ' added.
                If SuppressErrorMessages = False Then
                    If CallingControl Is Nothing Then
                        If FENSALIXMessagePresentation.ShowAskQuestion(strMessage, "Password May Not Be Secure", Me.FindForm, txtPassword1) = False Then
                            Return Nothing
                        End If
                    Else
                        If FENSALIXMessagePresentation.ShowAskQuestion(strMessage, "Password May Not Be Secure", Me.FindForm, CallingControl) = False Then
                            Return Nothing
                        End If
                    End If
                End If
                ' A warning rule does not block: the info is still returned below, and the caller
                ' can find the warning through GetLastBrokenRules.
                m_BrokenRules.Add(strMessage, EnforcementLevel.WarningEnforcement)
            End If
        End If

        'if we got this far then all looks good
        If m_DisplayCurrentPassword = True Then
            ' The flag tells the consumer whether CurrentPassword was actually collected; when the
            ' row is hidden, an empty string and False are passed instead.
            Return New FENSALIXChangePasswordInfo(txtCurrentPassword.Text, True, txtPassword1.Text, bytPasswordScore, m_PasswordSecurityLevel.GetPasswordSecurityLevel(bytPasswordScore))
        Else
            Return New FENSALIXChangePasswordInfo("", False, txtPassword1.Text, bytPasswordScore, m_PasswordSecurityLevel.GetPasswordSecurityLevel(bytPasswordScore))
        End If

    End Function

    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

    ''' <summary>
    ''' Only the first box drives the strength bar, because it is the text that GetNewPassword
    ''' returns and TryGetPasswordInfo scores.
    ''' </summary>
    Private Sub txtPassword1_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtPassword1.TextChanged
        UpdatePasswordScoreBar(txtPassword1.Text)
        RaiseEvent NewPasswordChanged(Me, New EventArgs)
    End Sub

    Private Sub txtPassword2_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtPassword2.TextChanged
        RaiseEvent NewPasswordChanged(Me, New EventArgs)
    End Sub

    Private Sub UpdatePasswordScoreBar(ByVal strPassword As String)

        ' While the bar is hidden, no score is computed on typing.
        If m_DisplayPasswordStrength = True Then

            Dim bytScore As Byte = FENSALIXChangePasswordLibrary.GetPasswordScore(strPassword)

            Dim eType As FENSALIXChangePasswordLibrary.FENSALIXPasswordScoreLevel = m_PasswordSecurityLevel.GetPasswordSecurityLevel(bytScore)

            ' The bar's Minimum and Maximum must cover every score GetPasswordScore can return,
            ' because setting Value outside that range throws ArgumentOutOfRangeException.
            prgPasswordStrength.Value = bytScore
            ' Warning shows orange and Secure shows green; Insecure and any other level fall
            ' through to red.
            Select Case eType
                Case FENSALIXChangePasswordLibrary.FENSALIXPasswordScoreLevel.Warning
                    prgPasswordStrength.ForeColor = Color.Orange
                Case FENSALIXChangePasswordLibrary.FENSALIXPasswordScoreLevel.Secure
                    prgPasswordStrength.ForeColor = Color.Green
                Case Else
                    prgPasswordStrength.ForeColor = Color.Red
            End Select

        End If

    End Sub

    ''' <summary>
    ''' Hides the optional rows and restacks the visible ones from y = 2 downward, keeping each
    ''' control's horizontal position; each row starts cSpacing below the bottom of the previous
    ''' row. For example, if the first row's text box is 20 pixels high, the next row starts at 2 +
    ''' 20 + 6 = 28.
    ''' </summary>
    Private Sub RefreshForm()
        txtCurrentPassword.Visible = m_DisplayCurrentPassword
        lblCurrentyPassword.Visible = m_DisplayCurrentPassword
        prgPasswordStrength.Visible = m_DisplayPasswordStrength

        Dim NextTop As Integer = 2
        ' The four branches cover each combination of the two display flags; when the strength bar
        ' is shown, it sits between the new-password row and the confirm row.
        If m_DisplayCurrentPassword = False AndAlso m_DisplayPasswordStrength = False Then
            lblNewPassword.Location = New Point(lblNewPassword.Left, NextTop)
            txtPassword1.Location = New Point(txtPassword1.Left, NextTop)
            NextTop = txtPassword1.Top + txtPassword1.Height + cSpacing

            lblConfirmNewPassword.Location = New Point(lblConfirmNewPassword.Left, NextTop)
            txtPassword2.Location = New Point(txtPassword2.Left, NextTop)
            NextTop = txtPassword2.Top + txtPassword2.Height + cSpacing
        ElseIf m_DisplayCurrentPassword = True AndAlso m_DisplayPasswordStrength = False Then

            lblCurrentyPassword.Location = New Point(lblCurrentyPassword.Left, NextTop)
            txtCurrentPassword.Location = New Point(txtCurrentPassword.Left, NextTop)
            NextTop = txtCurrentPassword.Top + txtCurrentPassword.Height + cSpacing

            lblNewPassword.Location = New Point(lblNewPassword.Left, NextTop)
            txtPassword1.Location = New Point(txtPassword1.Left, NextTop)
            NextTop = txtPassword1.Top + txtPassword1.Height + cSpacing

            lblConfirmNewPassword.Location = New Point(lblConfirmNewPassword.Left, NextTop)
            txtPassword2.Location = New Point(txtPassword2.Left, NextTop)
            NextTop = txtPassword2.Top + txtPassword2.Height + cSpacing
        ElseIf m_DisplayCurrentPassword = False AndAlso m_DisplayPasswordStrength = True Then
            lblNewPassword.Location = New Point(lblNewPassword.Left, NextTop)
            txtPassword1.Location = New Point(txtPassword1.Left, NextTop)
            NextTop = txtPassword1.Top + txtPassword1.Height + cSpacing

            prgPasswordStrength.Location = New Point(prgPasswordStrength.Left, NextTop)
            NextTop = prgPasswordStrength.Top + prgPasswordStrength.Height + cSpacing

            lblConfirmNewPassword.Location = New Point(lblConfirmNewPassword.Left, NextTop)
            txtPassword2.Location = New Point(txtPassword2.Left, NextTop)
            NextTop = txtPassword2.Top + txtPassword2.Height + cSpacing
        Else

            lblCurrentyPassword.Location = New Point(lblCurrentyPassword.Left, NextTop)
            txtCurrentPassword.Location = New Point(txtCurrentPassword.Left, NextTop)
            NextTop = txtCurrentPassword.Top + txtCurrentPassword.Height + cSpacing

            lblNewPassword.Location = New Point(lblNewPassword.Left, NextTop)
            txtPassword1.Location = New Point(txtPassword1.Left, NextTop)
            NextTop = txtPassword1.Top + txtPassword1.Height + cSpacing

            prgPasswordStrength.Location = New Point(prgPasswordStrength.Left, NextTop)
            NextTop = prgPasswordStrength.Top + prgPasswordStrength.Height + cSpacing

            lblConfirmNewPassword.Location = New Point(lblConfirmNewPassword.Left, NextTop)
            txtPassword2.Location = New Point(txtPassword2.Left, NextTop)
            NextTop = txtPassword2.Top + txtPassword2.Height + cSpacing
        End If

    End Sub

    ''' <summary>
    ''' Passes through to the shared threshold object. A change affects the next classification, but
    ''' the bar is only recoloured on the next text change in the first box or on load.
    ''' </summary>
    Public Property PasswordScoreWarningLevel() As Byte
        Get
            Return m_PasswordSecurityLevel.WarningLevel
        End Get
        Set(ByVal value As Byte)
            m_PasswordSecurityLevel.WarningLevel = value
        End Set
    End Property

    Public Property PasswordScoreErrorLevel() As Byte
        Get
            Return m_PasswordSecurityLevel.ErrorLevel
        End Get
        Set(ByVal value As Byte)
            m_PasswordSecurityLevel.ErrorLevel = value
        End Set
    End Property

    ''' <summary>
    ''' Also decides whether TryGetPasswordInfo raises CheckCurrentPassword and whether the returned
    ''' info carries the current password.
    ''' </summary>
    Public Property DisplayCurrentPassword() As Boolean
        Get
            Return m_DisplayCurrentPassword
        End Get
        Set(ByVal value As Boolean)
            m_DisplayCurrentPassword = value
            RefreshForm()
        End Set
    End Property

    Public Property DisplayPasswordStrength() As Boolean
        Get
            Return m_DisplayPasswordStrength
        End Get
        Set(ByVal value As Boolean)
            m_DisplayPasswordStrength = value
            RefreshForm()
        End Set
    End Property

    ''' <summary>
    ''' Draws the initial bar for any text placed in the first box before the control loaded.
    ''' </summary>
    Protected Overrides Sub OnLoad(ByVal e As System.EventArgs)
        MyBase.OnLoad(e)
        UpdatePasswordScoreBar(txtPassword1.Text)
    End Sub

End Class
