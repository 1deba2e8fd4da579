''' <summary>
''' Last step of the percentage wizard when it adds a new report column: it lists the changes the
''' wizard makes to the column, which are stored when the wizard finishes.
''' </summary>
Public Class FENSALIXPercentExpressionWizard_FinalStep
    Inherits FENSALIXDataEntryWizardFinalStep
End Class
