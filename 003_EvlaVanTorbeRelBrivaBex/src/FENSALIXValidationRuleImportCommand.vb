' Reads one or more .cccvr.xml files into a validation rule dataset and saves each one as a rule
' on this system. ExecuteCore reuses a single dataset: it reads each file, passes it to
' ImportValidationRuleDefinition and clears it before the next file. Problems are collected in one
' broken rules list. ImportValidationRuleDefinition rejects fixed rules and rules whose data
' source is not found. When the rule ID already exists, AssignNewImportIDToImport gives the rule,
' view and filters fresh GUIDs and relinks them. After all files are processed, one dialog
' summarises the outcome and the grid moves to the last rule that was imported.
Imports EvlaVan.TorbeRel.VallaDor
Imports System.Windows.Forms
Imports System.IO

Public Class FENSALIXValidationRuleImportCommand
    Inherits CCCbaseGridCommand

    Protected Friend Sub New()
        SetProperties("Import Validation Rule...", "Import one or more Validation Rule file(s)", BrivaBexResourcesLibrary.Import, New Keys() {Keys.Control Or Keys.Alt Or Keys.I})
    End Sub

    Protected Overrides Sub ExecuteCore(ctl As Control)
        Dim dlgOpenFile As New OpenFileDialog()

        dlgOpenFile.AddExtension = True
        dlgOpenFile.DefaultExt = "xml"
        dlgOpenFile.Filter = "Import XML document (*.cccvr.xml)|*.cccvr.xml"
        dlgOpenFile.Title = "Import the Validation Rule file..."
        ' Several files can be picked at once, and each one is imported as a separate rule.
        dlgOpenFile.Multiselect = True

        If dlgOpenFile.ShowDialog() = DialogResult.OK Then
            ' A single dataset is shared by every file. It is cleared after each iteration, so
            ' rows from one file never carry into the next.
            Dim dstValidationRuleDefinition As FENSALIXDataValidationRuleDataSet = FENSALIXObjectFactory.CreateObject(Of FENSALIXDataValidationRuleDataSet)(Me)
            Dim strFileName As String = ""
            Dim BrokenRules As New FENSALIXBrokenRulesList()
            Dim iNoSucceeded As Integer = 0
            Dim iNoFiles As Integer = dlgOpenFile.FileNames.Count
            ' Holds the ID of the last file that imported successfully. It is read after
            ' ImportValidationRuleDefinition, so when an existing ID was replaced, this is the new
            ' ID.
            Dim importedRuleGuid As Guid? = Nothing

            For Each strFileName In dlgOpenFile.FileNames
                Try
                    dstValidationRuleDefinition.ReadXml(strFileName)
                    If ImportValidationRuleDefinition(dstValidationRuleDefinition, BrokenRules) Then
                        iNoSucceeded += 1
                        importedRuleGuid = dstValidationRuleDefinition.ValidationRule(0).DataValidationRuleID.Value
                    End If
                Catch exIO As IOException
                    ' An IOException stops the whole import and propagates. Files already saved
                    ' stay saved, and no summary is shown.
                    Throw
                Catch ex As Exception
                    ' Any other failure becomes a Severe broken rule, and the remaining files are
                    ' still processed. A file that gave no rule row is named by its file name.
                    BrokenRules.Add("Error whilst importing the validation rule (" & If(dstValidationRuleDefinition.ValidationRule.Count > 0, FENSALIX_DataValidationRuleDataTable.GetRuleDescriptionForMessageFromRow(dstValidationRuleDefinition.ValidationRule(0)), Path.GetFileName(strFileName)) & ") - " & ex.Message, EnforcementLevel.StrictEnforcement)
                End Try
                'Reset the dataset ready for the next dataset
                dstValidationRuleDefinition.Clear()
            Next

            Dim strMessage As String
            Dim strCaption As String
            Dim eMessageIcon As MessageIconType
            ' The branches are tested in order. The first needs zero imports and a list that fails
            ' GetRulesAreAllValid but passes GetRulesAreAllValidAllowWarnings. The second is the
            ' same list with at least one import. The third covers any other list that is not all
            ' valid. The last branch is reached only when every entry is valid.
            If iNoSucceeded = 0 AndAlso Not FENSALIXBrokenRulesList.GetRulesAreAllValid(BrokenRules) AndAlso FENSALIXBrokenRulesList.GetRulesAreAllValidAllowWarnings(BrokenRules) Then 'No validation rule imported
                strMessage = iNoFiles & " validation rule(s) was/were not imported. At least one warning was produced; " & vbNewLine & BrokenRules.GetBrokenRulesText
                strCaption = "Nothing Imported - Warnings"
                eMessageIcon = MessageIconType.WarningMessage
            ElseIf Not FENSALIXBrokenRulesList.GetRulesAreAllValid(BrokenRules) AndAlso FENSALIXBrokenRulesList.GetRulesAreAllValidAllowWarnings(BrokenRules) Then
                strMessage = iNoSucceeded & " validation rule(s) successfully imported. However at least one warning was produced; " & vbNewLine & BrokenRules.GetBrokenRulesText
                strCaption = "Successfully Imported with Warnings"
                eMessageIcon = MessageIconType.WarningMessage
            ElseIf Not FENSALIXBrokenRulesList.GetRulesAreAllValid(BrokenRules) Then
                strMessage = iNoSucceeded & " validation rule(s) successfully imported. However at least one error was produced; " & vbNewLine & BrokenRules.GetBrokenRulesText
                strCaption = "Imported with Errors"
                eMessageIcon = MessageIconType.ErrorMessage
            Else
                strMessage = iNoFiles & " validation rule(s) successfully imported."
                strCaption = "Successfully Imported"
                eMessageIcon = MessageIconType.InfoMessage
            End If
            FENSALIXMessagePresentation.ShowMessage(strMessage, strCaption, ctl.FindForm, ctl, eMessageIcon, MessageType.DialogMessage)
            ' No grid navigation happens when no file imported successfully.
            If (importedRuleGuid.HasValue) Then
                Me.Grid.FindRow(importedRuleGuid.Value, True, True)
            End If
        End If
    End Sub

    Protected Overridable Function ImportValidationRuleDefinition(ByVal ValidationRuleDefinition As FENSALIXDataValidationRuleDataSet, ByVal BrokenRules As FENSALIXBrokenRulesList) As Boolean
        ' Row 0 of ValidationRule is used throughout this method. A file with no rule row throws
        ' here or below, and the general catch in ExecuteCore then records the error under the
        ' file's name.
        ValidationRuleDefinition.EnsureRequiredFieldsAreFilledIn()

        ' Both checks run before the method returns, so one file can add two broken rules, for
        ' example when it is fixed and its data source is also missing.
        Dim blnContainsSevereValidationError As Boolean = False

        If ValidationRuleDefinition.ValidationRule(0).IsFixed Then
            BrokenRules.Add("The validation rule (" & FENSALIX_DataValidationRuleDataTable.GetRuleDescriptionForMessageFromRow(ValidationRuleDefinition.ValidationRule(0)) & ") is 'flagged' as a system validation rule and cannot be imported.", EnforcementLevel.StrictEnforcement)
            blnContainsSevereValidationError = True
        End If

        'Make sure the required DataSource for this Rule is found on this system
        If FENSALIXMetaData.FindDataSource(ValidationRuleDefinition.ValidationRule(0).DataSourceID.GetValueOrDefault) Is Nothing Then
            BrokenRules.Add("The data source for the validation rule (" & FENSALIX_DataValidationRuleDataTable.GetRuleDescriptionForMessageFromRow(ValidationRuleDefinition.ValidationRule(0)) & ") does not exist.", EnforcementLevel.StrictEnforcement)
            blnContainsSevereValidationError = True
        End If

        'Create the validation rule
        If Not blnContainsSevereValidationError Then
            ' A rule whose ID already exists gets new IDs and is saved as an additional rule.
            ' Otherwise the rule is saved with the IDs that came from the file.
            If FENSALIX_DataValidationRuleDataTable.DoesValidationRuleExist(ValidationRuleDefinition.ValidationRule(0).DataValidationRuleID.Value) Then
                AssignNewImportIDToImport(ValidationRuleDefinition)
            End If

            ' Each valid file is saved and the grid reloaded straight away, so a later file's
            ' failure does not undo earlier imports.
            ValidationRuleDefinition.Save()
            Me.Grid.ReloadListToShowChangedData()
            Return True
        End If
        Return False
    End Function

    ''' <summary>
    ''' Expects at least one View row, because View(0) is indexed directly. The rule's DataviewID
    ''' and every filter's DataViewID are pointed at the new view ID, so the three tables stay
    ''' linked after the keys change. The view name is then rebuilt from the view table and the rule
    ''' row.
    ''' </summary>
    Private Sub AssignNewImportIDToImport(ByVal dstImportToUpdate As FENSALIXDataValidationRuleDataSet)
        With dstImportToUpdate
            'Assign new Import id and View id
            .ValidationRule(0).DataValidationRuleID = Guid.NewGuid
            .View(0).DataViewID = Guid.NewGuid
            .ValidationRule(0).DataviewID = .View(0).DataViewID
            For Each drFilter As FENSALIX_DataView_FilterExpressionRow In .Filters
                drFilter.DataViewFilterExpressionID = Guid.NewGuid
                drFilter.DataViewID = .View(0).DataViewID
            Next
            Dim strViewName As String = FENSALIX_DataValidationRuleDataTable.GetViewNameForRule(.View, .ValidationRule(0))
            .View(0).DataViewName = strViewName
        End With
    End Sub

    Private Function GetImportedDate() As String
        Return CStr(FENSALIXDateTimeLibrary.Today).ToString.Replace("/", "-")
    End Function

End Class
