Option Strict On
Option Explicit On

Public Class FENSALIXBaseReportBuilderWizardStep
    Inherits FENSALIXBaseWizardStep

    <ComponentModel.Browsable(False), ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)>
    Public ReadOnly Property MyWizard As FENSALIXReportBuilder
        Get
            ' The wizard hosting this step must be a FENSALIXReportBuilder. Any other non-Nothing
            ' wizard makes this cast throw.
            Return CType(MyBase.MyWizard, FENSALIXReportBuilder)
        End Get
    End Property

    <ComponentModel.Browsable(False), ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)>
    Public ReadOnly Property MyReportDefinition() As VallaDor.CCCReportDataSet
        Get
            ' Returns the ReportDefinition from the current instance of FENSALIXReportBuilder
            If Not MyWizard Is Nothing Then
                Return MyWizard.ReportDefinition
            Else
                Return Nothing
            End If
        End Get
    End Property

    Protected Overrides Sub OnWizardStepInitialised(ByVal sender As Object, ByVal e As System.EventArgs)
        ' This runs at initialisation and overwrites both texts with wizard-type wording. Unlike
        ' MyReportDefinition, it needs MyWizard to be set already.
        StepName = MyWizard.SetTextBasedOnWizardTypeFromText(StepName)
        StepDescription = MyWizard.SetTextBasedOnWizardTypeFromText(StepDescription)
    End Sub

End Class
