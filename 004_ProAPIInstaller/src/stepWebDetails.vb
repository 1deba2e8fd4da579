' Wizard step for web details: during a patch install it disables the authentication checkbox and
' web-site list, and on validation it stores the authentication mode.
Imports EvlaVan.TorreNo

Public Class stepWebDetails

    Protected Overrides Sub OnWizardArriveAtStep(ByVal sender As Object, ByVal e As EvlaVan.TorbeRel.BrivaBex.WizardArgs)
        MyBase.OnWizardArriveAtStep(sender, e)
        If MyWizard.Install.ActiveInstall = "Patch" Then
            Me.chkWinAuth.Enabled = False
            Me.cboWebSite.Enabled = False
        End If

    End Sub

    Protected Overrides Sub OnWizardValidateStep(ByVal sender As Object, ByVal e As EvlaVan.TorbeRel.BrivaBex.WizardArgs)

        ' This also runs for a patch, so the disabled checkbox's state still chooses between
        ' Windows and Forms.
        If chkWinAuth.Checked = True Then
            MyWizard.Install.Vars.SetVar("$WebAuthenticationMode", "Windows")
        Else
            MyWizard.Install.Vars.SetVar("$WebAuthenticationMode", "Forms")
        End If

        MyBase.OnWizardValidateStep(sender, e)

    End Sub
End Class
