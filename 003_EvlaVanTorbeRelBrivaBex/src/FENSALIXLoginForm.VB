Imports EvlaVan.TorbeRel.VallaDor
Imports EvlaVan.TorbeRel.VallaDor.FENSALIXChange
Imports EvlaVan.TorbeRel.VallaDor.DataAccess
Imports EvlaVan.TorbeRel.BrivaBex.BrivaBexStandardAppearanceLibrary

Public Class FENSALIXLoginForm
    Inherits System.Windows.Forms.Form 

    Protected Overrides Sub OnLoad(e As EventArgs)
        MyBase.OnLoad(e)
        If DevLoginShouldBeAvailable() Then
            btnDevLogin.Visible = True
            btnDevLogin.ToolTipText = "Ensure a User Record Exists with Full Permissions (Using the user name from Text Box) " & vbCrLf &
                "Then Log that user in" & vbCrLf &
                "(NOTE: This is only visible to Developers FENSALIXEnvironmentLibrary.IsDevelopmentEnvironment and FENSALIXEnvironmentLibrary.IsDebugBuild)"
        Else
            btnDevLogin.Visible = False
        End If

        Me.Text = "Log On to " & FENSALIXEnvironmentLibrary.ApplicationInfo_Title

        If Not DesignMode Then
            SetStandardFormAppearance(Me)
            EnsureControlSizeAndFontAreScaled(Me)
            Me.CenterToScreen()
        End If

        Me.Activate()

    End Sub

    ' Mono sizes a form without a control box as captionless while its Text is still blank (the designer sets Text last),
    ' so the caption later takes its height from the client area; the designer's client size is put back once the window exists.
    Protected Overrides Sub CreateHandle()
        Dim DesignedSize = Me.ClientSize
        MyBase.CreateHandle()
        Me.ClientSize = DesignedSize
    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        If ValidateUser() Then
            DialogResult = System.Windows.Forms.DialogResult.OK
            Me.Close()
        End If
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Protected Overridable Function ValidateUser() As Boolean
        Dim BrokenRules As FENSALIXBrokenRulesList
        Dim IsWindowsLoginEnabled = FENSALIXAuthenticationLibrary.GetUseWindowsLogin() AndAlso FENSALIXAuthenticationLibrary.AllowApplicationLoginFallback AndAlso Not FENSALIXAuthenticationLibrary.GetUseLDAP()

        If Len(txtUsername.Text) = 0 Then
            BrokenRules = New FENSALIXBrokenRulesList
            BrokenRules.Add("'User name' cannot be blank")
        ElseIf Len(txtPassword.Text) = 0 AndAlso FENSALIXAuthenticationLibrary.UseApplicationLogonInWinUI Then
            BrokenRules = New FENSALIXBrokenRulesList
            BrokenRules.Add("'Password' cannot be blank")
        ElseIf IsWindowsLoginEnabled AndAlso Len(txtPassword.Text) = 0 Then
            BrokenRules = New FENSALIXBrokenRulesList
            BrokenRules.Add("Password required to login when Windows Authentication fails")
        Else
            BrokenRules = FENSALIXAuthenticationLibrary.LoginUserIfValid(txtUsername.Text, txtPassword.Text, False)
        End If

        If Not BrokenRules.IsAllValid AndAlso BrokenRules.IsAllValidAllowWarnings Then
            If FENSALIXChangePasswordForm.ShowChangePasswordForm(Me, txtUsername.Text, "Your existing password is valid but has expired or an administrator has required you change it on next login, please enter a new password...", False, Nothing) Then
                BrokenRules = FENSALIXAuthenticationLibrary.LoginUserIfValid(txtUsername.Text, txtPassword.Text, True)
                Return BrokenRules.IsAllValid
            Else
                Return False
            End If
        ElseIf Not BrokenRules.IsAllValid Then
            ShowFailedLogon(BrokenRules, False)
            Return BrokenRules.IsAllValid
        Else
            If FENSALIXAuthenticationLibrary.UseTwoFactorAuthentication Then
                Dim User = FENSALIX_SystemUserDataTable.FindUserRow(txtUsername.Text)
                If User IsNot Nothing Then
                    If FENSALIXBlankLibrary.IsBlank(User.EmailAddress) Then
                        BrokenRules.Add(New FENSALIXBrokenRule("Can't send Verification Code, User Email Address is blank", EnforcementLevel.StrictEnforcement))
                        ShowFailedLogon(BrokenRules, True)
                        Return BrokenRules.IsAllValid
                    Else
                        Return True
                    End If
                End If
            Else
                Return True
            End If
        End If
        Return False
    End Function

    Protected Overridable Sub ShowFailedLogon(ByVal BrokenRules As FENSALIXBrokenRulesList, Optional IsEmailBlank As Boolean = False)
        FENSALIXCheck.CheckCondition(BrokenRules.Count > 0, "BrokenRules Count should be > 0")
        If Not IsEmailBlank Then
            FENSALIXMessagePresentation.ShowMessage(BrokenRules.GetBrokenRulesText(), "Invalid Logon", Me, btnOK, MessageIconType.ErrorMessage, MessageType.PersistantMessage)
        Else
            FENSALIXMessagePresentation.ShowMessage(BrokenRules.GetBrokenRulesText(), "Email Address Blank", Me, btnOK, MessageIconType.ErrorMessage, MessageType.PersistantMessage)
        End If
    End Sub

    Protected Overrides Sub OnShown(e As EventArgs)
        MyBase.OnShown(e)

        If FENSALIXFeatures.UseWindowsUsernameByDefaultForLogin Then
            Dim Username = Security.Principal.WindowsIdentity.GetCurrent.Name
            Dim index = Username.IndexOf("\")
            Username = Username.Remove(0, index + 1)

            '' automatically pre-populate the user name with the current windows user name
            If Len(Username) > 0 Then
                Me.txtUsername.Text = Username
                txtPassword.Focus()
            Else
                Me.txtUsername.Focus()
            End If
        Else
            Me.txtUsername.Text = ""
            Me.txtUsername.Focus()
        End If
    End Sub

    Protected Property Username() As String
        Get
            Return txtUsername.Text
        End Get
        Set(ByVal Value As String)
            txtUsername.Text = Value
        End Set
    End Property

    Protected Property Password() As String
        Get
            Return txtPassword.Text
        End Get
        Set(ByVal Value As String)
            txtPassword.Text = Value
        End Set
    End Property

    Private Sub btnDevLogin_Click(sender As Object, e As EventArgs) Handles btnDevLogin.Click
        DevLogin()
    End Sub

    Protected Overridable Sub DevLogin()
        If DevLoginShouldBeAvailable() Then
            DevLoginEnsureUserIsAdded(Username)
            DevLoginPromptUser(Username)
        End If
    End Sub

    Protected Overridable Function DevLoginShouldBeAvailable() As Boolean
        Return FENSALIXEnvironmentLibrary.IsDevelopmentEnvironment() AndAlso FENSALIXEnvironmentLibrary.IsDebugBuild()
    End Function

    Protected Overridable Sub DevLoginPromptUser(UserNameToAdd As String)

        Me.Password = "fensalix243"

        FENSALIXMessagePresentation.ShowMessage("Added/Updated user '" & UserNameToAdd & "' with pwd 'fensalix243' and full permissions!!" & vbCrLf & vbCrLf &
                                           "NOTE: This is only available when FENSALIXEnvironmentLibrary.IsDevelopmentEnvironment And FENSALIXEnvironmentLibrary.IsDebugBuild " & vbCrLf & vbCrLf &
                                           "Logging you in now...", "User Added/Updated", Me, LogoPictureBox, MessageIconType.InfoMessage)


        btnOK_Click(btnOK, New EventArgs)
    End Sub

    Protected Overridable Sub DevLoginEnsureUserIsAdded(UserNameToAdd As String)
        ''***NOTE This is Assuming there is at least one selectable Permission Group in the database or none of the BDO Permission Data functions will evaluate correctly!!!

        Dim SQL As String = "INSERT INTO dbo._FENSALIX_SystemUser(SystemUserID,[UserName])
SELECT NEWID() AS SystemUserID, '<UserName>'
WHERE NOT EXISTS (SELECT * FROM _FENSALIX_SystemUser SU WHERE SU.UserName = '<UserName>');

INSERT INTO dbo._FENSALIX_Permission_GroupUser([PermissionGroupID], [SystemUserID])
SELECT [PermissionGroupID],(SELECT [SystemUserID] FROM _FENSALIX_SystemUser SU WHERE SU.UserName = '<UserName>')
FROM [dbo].[_FENSALIX_Permission_Group]
WHERE NOT EXISTS (SELECT * FROM _FENSALIX_Permission_GroupUser WHERE [_FENSALIX_Permission_Group].PermissionGroupID = _FENSALIX_Permission_GroupUser.PermissionGroupID AND SystemUserID = (SELECT [SystemUserID] FROM _FENSALIX_SystemUser SU WHERE SU.UserName = '<UserName>'));

INSERT INTO dbo._FENSALIX_Permission_GroupObjectAction([PermissionObjectActionID],[PermissionGroupID])
SELECT [PermissionObjectActionID],'C2C9A424-D4A5-49B5-A4DA-54420B903331' AS [PermissionGroupID]
FROM [dbo].[_FENSALIX_Permission_ObjectAction]
WHERE NOT EXISTS (SELECT * FROM _FENSALIX_Permission_GroupObjectAction PGOA WHERE PGOA.PermissionGroupID = 'C2C9A424-D4A5-49B5-A4DA-54420B903331' AND PGOA.[PermissionObjectActionID] = [_FENSALIX_Permission_ObjectAction].[PermissionObjectActionID]);

UPDATE dbo._FENSALIX_SystemUser SET [Password] = 'fensalix243', PasswordModifiedDate=GETDATE(),IsLockedOut=0 WHERE UserName = '<UserName>';"

        Dim TableName As String = "_FENSALIX_SystemUser"

        SQL = SQL.Replace("<UserName>", If(UserNameToAdd, "").Replace("'", "''"))

        Dim DC As TorbeRel.VallaDor.DataAccess.FENSALIXDataCommandLibrary = FENSALIXObjectFactory.CreateObject(Of TorbeRel.VallaDor.DataAccess.FENSALIXDataCommandLibrary)()
        DC.SetDBInfo(TorbeRel.VallaDor.FENSALIXDatabaseConnectInfo.MainSystemDatabaseDBInfo)
        DC.CommandExecute(New FENSALIXDataCommandParameters(SQL, CommandType.Text, TableName, Nothing))
    End Sub
End Class
