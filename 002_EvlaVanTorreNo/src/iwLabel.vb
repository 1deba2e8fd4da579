' A label that substitutes install variables into its own text when initialised. It never fails
' validation and writes nothing back.
Imports EvlaVan.TorbeRel.VallaDor

Public Class iwLabel
    Implements IiwControl

    Public Overridable Function ValidateInstallControl() As FENSALIXBrokenRulesList Implements IiwControl.ValidateInstallControl
        Dim brokenRules As New FENSALIXBrokenRulesList

        Return brokenRules
    End Function

    Public Overridable Sub InitialiseInstallControl(Install As Install) Implements IiwControl.InitialiseInstallControl
        ' The substituted text replaces the template, so a later call has no placeholders left to
        ' resolve.
        Me.Text = Install.Vars.ReplaceVars(Me.Text)
    End Sub

    Public Overridable Sub UpdateVars(Install As Install) Implements IiwControl.UpdateVars
        'Do nothing
    End Sub

End Class
