' Builds the troubleshooter wizard's step sequence. A job-picking step is added first only when
' SelectedJob is still Nothing at initialisation. The run and results steps always follow in that
' order, and each step is created with this wizard passed in.
Imports EvlaVan.TorbeRel.VallaDor

Public Class FENSALIXTroubleshooterWizard
    Inherits CCCbaseWizardForm

    Public Overrides Sub OnWizardInitialise()
        MyBase.OnWizardInitialise()

        Me.IsNew = True

        If Me.SelectedJob Is Nothing Then
            Me.AddWizardStep(FENSALIXObjectFactory.CreateObject(Of FENSALIXTroubleshooterWizard_PickTroubleshooterJobStep)(Me))
        End If

        'Start
        Me.AddWizardStep(FENSALIXObjectFactory.CreateObject(Of FENSALIXTroubleshooterWizard_RunJobStep)(Me))
        Me.AddWizardStep(FENSALIXObjectFactory.CreateObject(Of FENSALIXTroubleshooterWizard_ResultsStep)(Me))


    End Sub

#Region "Properties"

    ''' <summary>
    ''' Set this before OnWizardInitialise runs to skip the job-picking step.
    ''' </summary>
    Public Property SelectedJob As VallaDor.FENSALIXBaseTroubleshootingJob = Nothing

    Public Property JobResult As VallaDor.FENSALIXTroubleshootingJobResult = Nothing

#End Region

End Class
