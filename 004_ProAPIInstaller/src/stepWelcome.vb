Imports EvlaVan.TorbeRel.BrivaBex
Imports EvlaVan.TorreNo

Public Class stepWelcome
    Inherits EvlaVan.TorreNo.baseSetupWizardStep

    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

    End Sub

    Protected Overrides Sub OnWizardValidateStep(ByVal sender As Object, ByVal e As WizardArgs)
        MyBase.OnWizardValidateStep(sender, e)


        ' Secret back-door method to test a new install (a repair that thinks it's a new install)

        If My.Computer.Keyboard.AltKeyDown AndAlso My.Computer.Keyboard.CtrlKeyDown Then
            ' Holding Ctrl and Alt when this step validates marks the install as new, after the
            ' base validation has already run.
            Me.MyWizard.Install.IsNewInstall = True
        End If

    End Sub

  
End Class
