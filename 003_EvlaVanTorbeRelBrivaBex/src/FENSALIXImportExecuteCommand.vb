' Runs the selected import definition through the file import wizard. The definition is reloaded
' by its primary key and validated. If it passes, allowing warnings, it is added to a new wizard's
' session and the wizard is shown modally over the calling form. Otherwise the broken rules appear
' as a fading warning.
Imports EvlaVan.TorbeRel.VallaDor
Public Class FENSALIXImportExecuteCommand
    Inherits CCCbaseGridCommand
    Protected Friend Sub New()
        MyBase.New()
        SetProperties("Run Import...", "Run the selected import using the file import wizard", BrivaBexResourcesLibrary.ImportWizard, New Keys() {Keys.R Or Keys.Control Or Keys.Alt})
    End Sub

    Public Overrides Function GetIsEnabled() As Boolean
        Return MyBase.GetIsEnabled AndAlso Grid IsNot Nothing AndAlso Grid.IsSingleRecordSelected
    End Function

    Protected Overrides Sub ExecuteCore(ctl As Control)
        ' Execution is rechecked here so that a call without a single selected row shows a message
        ' instead of reading SelectedRow.
        If Not Grid.IsSingleRecordSelected Then
            FENSALIXMessagePresentation.ShowMessage("Please select a single Import before importing a file", "File Import", ctl.FindForm, ctl, MessageIconType.InfoMessage) : Return
        End If
        ' The full definition dataset is loaded from metadata by the row's GUID key rather than
        ' taken from the grid row.
        Dim dstImport As FENSALIXFileImportDefinitionDataSet = FENSALIXMetaData.GetImport(CType(Grid.SelectedRow.RowPrimaryKey, Guid), Nothing)
        Dim brklst As New FENSALIXBrokenRulesList
        brklst = dstImport.Validate(True)
        If brklst.IsAllValidAllowWarnings Then
            Try
                Dim frmImportWizard As FENSALIXImportWizard = FENSALIXObjectFactory.CreateObject(Of FENSALIXImportWizard)(Me)
                frmImportWizard.ImportSession.AvailableImportDefinitions.Add(dstImport)
                FENSALIXFormOpener.OpenFormModal(frmImportWizard, ctl.FindForm()) 'do not add to MDI container
            Catch ex As Exception
                ' When optimising for debugging, wizard errors propagate. Otherwise they are shown
                ' to the user and the command ends.
                If FENSALIXEnvironmentLibrary.ShouldOptimiseForDebugging Then
                    Throw
                Else
                    FENSALIXMessagePresentation.ShowExceptionMessage(ex, ctl.FindForm, ctl)
                End If
            End Try
        Else
            FENSALIXMessagePresentation.ShowMessage(brklst.GetBrokenRulesText(), "Validation Error", ctl.FindForm, ctl, MessageIconType.WarningMessage, MessageType.FadingMessage)
        End If

    End Sub
End Class
