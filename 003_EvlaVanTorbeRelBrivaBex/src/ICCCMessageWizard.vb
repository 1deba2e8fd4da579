' Contract exposing a report definition data set and a method that rewrites text according to a
' wizard type.
Imports EvlaVan.TorbeRel.VallaDor

Public Interface ICCCMessageWizard
    Function SetTextBasedOnWizardType(ByVal text As String) As String
    ReadOnly Property ReportDefinition() As CCCReportDataSet
End Interface
