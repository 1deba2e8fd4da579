Imports EvlaVan.TorbeRel.VallaDor

''' <summary>
''' Lets the user choose between a new install and an upgrade, when the install file shows the
''' option (showinstallorupgradeoption="True"). The choice goes to Install.IsNewInstall, and a
''' changed choice uninitialises the other steps so they reload for the new mode.
''' </summary>
Public Class iwChooseInstallOrUpgrade
    Inherits UserControl
    Implements IiwControl

    Protected WithEvents optNewInstall As New RadioButton
    Protected WithEvents optUpgrade As New RadioButton

    Public Sub New()
        optNewInstall.AutoSize = True
        optNewInstall.Location = New Point(0, 0)
        optNewInstall.Text = "Install a new copy of $ProductName"
        optUpgrade.AutoSize = True
        optUpgrade.Location = New Point(0, 26)
        optUpgrade.Text = "Upgrade an existing $ProductName installation"
        Me.Controls.Add(optNewInstall)
        Me.Controls.Add(optUpgrade)
    End Sub

    Public ReadOnly Property IsNewInstall As Boolean
        Get
            Return optNewInstall.Checked
        End Get
    End Property

    Public Overridable Sub InitialiseInstallControl(Install As Install) Implements IiwControl.InitialiseInstallControl
        Me.Visible = Install.ShowInstallOrUpgradeOption
        optNewInstall.Text = Install.Vars.ReplaceVars(optNewInstall.Text)
        optUpgrade.Text = Install.Vars.ReplaceVars(optUpgrade.Text)
        optNewInstall.Checked = Install.IsNewInstall
        optUpgrade.Checked = Not Install.IsNewInstall
    End Sub

    Public Overridable Function ValidateInstallControl() As FENSALIXBrokenRulesList Implements IiwControl.ValidateInstallControl
        Return New FENSALIXBrokenRulesList
    End Function

    Public Overridable Sub UpdateVars(Install As Install) Implements IiwControl.UpdateVars
        ' While hidden the mode set by the install file or the registry stands.
        If Not Me.Visible OrElse Install.IsNewInstall = IsNewInstall Then Exit Sub

        Install.IsNewInstall = IsNewInstall

        Dim wizard As baseSetupWizard = TryCast(Me.FindForm(), baseSetupWizard)
        If wizard IsNot Nothing Then
            Dim ctl As Control = Me.Parent
            While ctl IsNot Nothing AndAlso Not TypeOf ctl Is baseSetupWizardStep
                ctl = ctl.Parent
            End While
            wizard.ClearVarsAndUninitialiseSteps(TryCast(ctl, baseSetupWizardStep), False)
        End If
    End Sub

End Class
