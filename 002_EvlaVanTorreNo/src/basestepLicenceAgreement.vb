' Licence-agreement wizard step that enables the shared Next button only while the agree box is
' ticked. It also adds a strictly enforced broken rule if the user tries to move forward unticked.
' The link label opens DeploymentLibrary.LicenceAgreementURL through Process.Start.
Imports EvlaVan.TorbeRel.VallaDor
Imports EvlaVan.TorbeRel.BrivaBex

Public Class basestepLicenceAgreement

    Protected Overloads Overrides Sub OnWizardArriveAtStep(ByVal sender As Object, ByVal e As WizardArgs)
        ' The Next button is set again on arrival because the box may already be ticked when the
        ' user returns to this step.
        SetNextButtonEnabled()
        MyBase.OnWizardArriveAtStep(sender, e)
    End Sub

    Protected Overloads Overrides Sub OnWizardValidateStep(ByVal sender As Object, ByVal e As WizardArgs)
        MyBase.OnWizardValidateStep(sender, e)

        ' Only forward moves are checked, so Back still works without agreeing.
        If (e.Direction = NavigationDirection.Forward) AndAlso (Not chkAgree.Checked) Then
            e.BrokenRules.Add(String.Format("You must tick '{0}' before you can continue with this setup.", chkAgree.Text), _
                              EnforcementLevel.StrictEnforcement)
        End If
    End Sub

    Private Sub chkAgree_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkAgree.CheckedChanged
        SetNextButtonEnabled()
    End Sub

    Protected Overridable Sub SetNextButtonEnabled()
        Me.MyWizard.WizardNextButton.Enabled = chkAgree.Checked
    End Sub

    Private Sub lblLicenceAgreementLink_LinkClicked(ByVal sender As Object, _
                                              ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lblLicenceAgreementLink.LinkClicked
        LaunchAgreement()
    End Sub

    Protected Overrides Sub ShowHideReadMe()
        ' The parameterless override always calls the base overload with True.
        ShowHideReadMe(True)
    End Sub

    Protected Overridable Sub LaunchAgreement()
        Process.Start(DeploymentLibrary.LicenceAgreementURL)
    End Sub

End Class
