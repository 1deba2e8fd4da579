' Builds the results text for the wizard's final page by sorting every file import controller in
' the wizard's import session into three groups: succeeded, succeeded with warnings, or failed.
' Arriving at the step clears the label and rebuilds it, so revisiting the step does not repeat
' text. Completed imports also get a data-change summary from GetDataSummary, which subclasses may
' override.
Imports System.Text

Public Class FENSALIXImportWizardStep_FinalStep

    Public ReadOnly Property MyWizard As ICCCImportDefinitionBuilderWizard
        Get
            ' DirectCast throws if the base wizard does not implement
            ' ICCCImportDefinitionBuilderWizard, and this step needs that interface to reach the
            ' import session.
            Return DirectCast(MyBase.MyWizard, ICCCImportDefinitionBuilderWizard)
        End Get
    End Property

    Public ReadOnly Property MyImportSession As TorbeRel.VallaDor.FENSALIXImportSession
        Get
            Return MyWizard.ImportSession
        End Get
    End Property

    Protected Overrides Sub OnWizardArriveAtStep(ByVal sender As Object, ByVal e As WizardArgs)
        lblImportResults.Text = ""
        Dim importsSuccessful As New StringBuilder
        Dim importsSuccessfulWithWarnings As New StringBuilder
        Dim importsFailed As New StringBuilder
        For Each importer As TorbeRel.VallaDor.CCCbaseImportController In MyImportSession.FileImportControllers
            ' Only Completed with Success or Completed with Warnings counts as imported. Any other
            ' stage or status, such as a controller that never completed, falls into the failed
            ' group and is listed by description only.
            If importer.ImportStage = TorbeRel.VallaDor.ImportStage.Completed And importer.ImportErrorStatus = TorbeRel.VallaDor.ImportErrorStatus.Success Then
                'have imported
                importsSuccessful.AppendLine(importer.ImportDescription + vbCrLf + GetDataSummary(importer))
            ElseIf importer.ImportStage = TorbeRel.VallaDor.ImportStage.Completed And importer.ImportErrorStatus = TorbeRel.VallaDor.ImportErrorStatus.Warnings Then
                'have imported with warnings
                importsSuccessfulWithWarnings.AppendLine(importer.ImportDescription + vbCrLf + GetDataSummary(importer))
            Else
                ' Errors encountered - Import has not proceeded
                importsFailed.AppendLine(importer.ImportDescription)
            End If
        Next
        If importsSuccessful.Length > 0 Then
            ' Each group gets a heading only when it has entries. For example, one successful
            ' source and one failed source give two headed sections and no warnings heading.
            lblImportResults.Text += "Successfully imported the following sources:" + vbCrLf + importsSuccessful.ToString + vbCrLf
        End If
        If importsSuccessfulWithWarnings.Length > 0 Then
            lblImportResults.Text += "Successfully imported the following sources (Although warnings were encountered):" + vbCrLf + importsSuccessfulWithWarnings.ToString
        End If

        If importsFailed.Length > 0 Then
            lblImportResults.Text += "Though the import process was completed, data could not be imported due to errors in the following sources:" + vbCrLf + importsFailed.ToString
        End If
    End Sub

    Public Overridable Function GetDataSummary(ByVal importer As TorbeRel.VallaDor.CCCbaseImportController) As String
        ' Imports that use temp tables give no summary, so their entry is just the description
        ' followed by a blank line.
        If importer.UsesTempTables Then
            Return ""
        End If
        Return TorbeRel.VallaDor.CCCDataSetLibrary.SummariseDataSetChanges(importer.DataSet)
    End Function
End Class
