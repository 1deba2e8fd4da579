' Grid command that validates every selected import definition. Each one is loaded from metadata
' and its Validate result is collected into one list, which is shown in a single message. A
' definition that passes adds a warning-level success line, so the combined text reports it
' without turning the result into an error.
Imports EvlaVan.TorbeRel.VallaDor

Public Class FENSALIXImportValidateCommand : Inherits CCCbaseGridCommand

    Protected Friend Sub New()
        SetProperties("Validate...", "Validate the selected import definitions(s)", BrivaBexResourcesLibrary.ValidateSmall, New System.Windows.Forms.Keys() {System.Windows.Forms.Keys.Control + System.Windows.Forms.Keys.Alt + System.Windows.Forms.Keys.V})
    End Sub

    Protected Overrides Sub ExecuteCore(ByVal ctl As System.Windows.Forms.Control)
        Dim Errors As New FENSALIXBrokenRulesList
        Dim SelectedImports As FENSALIXDataRow() = Me.Grid.SelectedRows
        ' Each selected row is treated as a file import definition row.
        For Each SelectedImport As FENSALIX_FileImportDefinitionRow In SelectedImports

            Dim ImportName As String = SelectedImport.FileImportDefinitionName


            'Try to validate on the form without opening a controller.
            Dim ImportDefinition As New FENSALIXFileImportDefinitionDataSet

            Dim ImportBrokenRules As FENSALIXBrokenRulesList

            Dim Import As FENSALIXDataSet

            ' Loads the full import by the row's ID, which must have a value.
            Import = FENSALIXMetaData.GetImport(SelectedImport.FileImportDefinitionID.Value, Nothing)

            ImportBrokenRules = Import.Validate(True)

            If ImportBrokenRules IsNot Nothing Then
                For Each BrokenRule As FENSALIXBrokenRule In ImportBrokenRules
                    ' Prefixes each rule with the definition name so that the combined message
                    ' shows which import it came from.
                    BrokenRule.Description = "Error in Import definition '" & ImportName & "': " & BrokenRule.Description
                Next
            End If

            ' A Nothing result counts the same as an all-valid one.
            If ImportBrokenRules Is Nothing OrElse ImportBrokenRules.IsAllValid Then
                Errors.Add(String.Format("'{0}' has been validated successfully.", SelectedImport.FileImportDefinitionName), EnforcementLevel.WarningEnforcement)
            Else
                Errors.AppendRules(ImportBrokenRules)
            End If
        Next

        ' The success entries were added at warning level, so only real broken rules switch this
        ' to the error title and icon.
        If Errors.IsAllValidAllowWarnings Then
            FENSALIXMessagePresentation.ShowMessage(Errors.GetBrokenRulesText, "Import Validation: Success", ctl.FindForm, ctl, MessageIconType.InfoMessage)
        Else
            FENSALIXMessagePresentation.ShowMessage(Errors.GetBrokenRulesText, "Import Validation: Errors", ctl.FindForm, ctl, MessageIconType.ErrorMessage)
        End If

    End Sub

End Class
