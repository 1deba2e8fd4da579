Imports EvlaVan.TorbeRel.VallaDor

''' <summary>
''' The example's wizard: the licence agreement, then the steps whose controls ask for what Example.install uses; the
''' engine adds its own install and finish steps after them.
''' </summary>
Public Class ExampleWizard
    Inherits baseSetupWizard

    Public Sub New()
        Me.ClientSize = New Size(860, 538)
        Me.Text = "TorreNo example"
    End Sub

    Public Overrides Sub OnWizardInitialise()
        ' The licence agreement step shows only when a licence is named.
        DeploymentLibrary.LicenceAgreementURL = IO.Path.Combine(My.Application.Info.DirectoryPath, "Licence.txt")
        MyBase.OnWizardInitialise()
    End Sub

    Public Overrides Sub AddWizardSteps()
        AddWizardStep(FENSALIXObjectFactory.CreateObject(Of basestepLicenceAgreement)())
        AddWizardStep(New stepOptions)
        AddWizardStep(New stepWeb)
        AddWizardStep(New stepDatabase)
        AddWizardStep(New stepService)
    End Sub

    ''' <summary>
    ''' The web folders are kept for the next run, which is an upgrade: the web site step then reads the installed
    ''' web.config from them.
    ''' </summary>
    Protected Overrides Sub GetVarsToRemoveBeforeSaveToRegistry(ByVal lstKeysToRemove As List(Of String))
        lstKeysToRemove.Remove("$WebPath")
        lstKeysToRemove.Remove("$WebServicePath")
    End Sub

End Class
