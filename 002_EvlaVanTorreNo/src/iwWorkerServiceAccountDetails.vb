' Install wizard control for choosing the account a worker service runs under: LocalSystem or a
' named user with password. On initialisation it first sets the field states for the selected
' option. It then fills blank cached credentials from the install variables and shows or hides the
' start warning. The fields m_strUserName and m_strPassword keep entered values across option
' toggles, so returning to the user option refills the boxes. Validation copies the typed
' credentials into these fields and reports a broken rule when DeploymentLibrary rejects them.
' UpdateVars writes nothing back.
Imports EvlaVan.TorbeRel.VallaDor

Public Class iwWorkerServiceAccountDetails
    Implements IiwControl

    Protected m_strUserName As String = ""
    Protected m_strPassword As String = ""

#Region " Initialisation & Public Methods "

    Public Overridable Sub InitialiseInstallControl(ByVal Install As Install) Implements IiwControl.InitialiseInstallControl
        SetSecurityAccountOptions()

        ' Only blank fields are filled from the install variables, so credentials kept from an
        ' earlier validation are not overwritten.
        If CCCBlankLibrary.IsBlank(m_strUserName) Then Install.Vars.TryGetValue(txtUserName.InstallVar, m_strUserName)
        If CCCBlankLibrary.IsBlank(m_strPassword) Then Install.Vars.TryGetValue(txtPassword.InstallVar, m_strPassword)

        ShowHideStartServiceWarning()
    End Sub

    Public Overridable Sub UpdateVars(ByVal Install As Install) Implements IiwControl.UpdateVars
    End Sub

    Public Overridable Function ValidateInstallControl() As CCCBrokenRulesList Implements IiwControl.ValidateInstallControl
        ValidateInstallControl = New CCCBrokenRulesList

        ' Credentials are checked only for the user option; with LocalSystem the returned list
        ' stays empty.
        If optUser.Checked Then
            m_strUserName = txtUserName.Text
            m_strPassword = txtPassword.Text

            If Not DeploymentLibrary.IsUserValid(txtUserName.Text, txtPassword.Text) Then
                ValidateInstallControl.Add(DeploymentLibrary.GetRuleToCheckServiceLoginWithUser)
            End If
        End If
    End Function

#End Region

#Region " Event Handlers "

    Protected Sub optLocalSystem_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles optLocalSystem.CheckedChanged

        SetSecurityAccountOptions()

    End Sub

    Protected Overridable Sub SetSecurityAccountOptions()

        If optLocalSystem.Checked Then
            lblUserName.Font = New System.Drawing.Font(lblUserName.Font, Drawing.FontStyle.Regular)
            lblPassword.Font = New System.Drawing.Font(lblPassword.Font, Drawing.FontStyle.Regular)
            txtUserName.Text = ""
            txtPassword.Text = ""

            txtUserName.IsRequired = False
            txtPassword.IsRequired = False
            txtUserName.Enabled = False
            txtPassword.Enabled = False

        Else

            ' Any state other than LocalSystem forces the user option on, so the two options
            ' cannot both be off.
            If Not optUser.Checked Then
                optUser.Checked = True
            End If

            lblUserName.Font = New Drawing.Font(lblUserName.Font, Drawing.FontStyle.Bold)
            lblPassword.Font = New Drawing.Font(lblPassword.Font, Drawing.FontStyle.Bold)

            txtUserName.IsRequired = True
            txtPassword.IsRequired = True

            ' Blank boxes are refilled from the cached values, because the LocalSystem branch
            ' clears them.
            If CCCBlankLibrary.IsBlank(txtUserName.Text) Then
                txtUserName.Text = m_strUserName
            End If
            If CCCBlankLibrary.IsBlank(txtPassword.Text) Then
                txtPassword.Text = m_strPassword
            End If

            txtUserName.Enabled = True
            txtPassword.Enabled = True
        End If

    End Sub

    Protected Sub chkStartService_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkStartService.CheckedChanged

        ShowHideStartServiceWarning()

    End Sub

    Protected Overridable Sub ShowHideStartServiceWarning()

        ' The warning shows only while the start-service box is unchecked.
        lblStartWarning.Visible = Not chkStartService.Checked

    End Sub

#End Region

End Class
