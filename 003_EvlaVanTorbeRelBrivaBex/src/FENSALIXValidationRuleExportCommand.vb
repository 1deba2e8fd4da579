' Writes each selected validation rule to its own XML file in a folder that the user picks.
' ExecuteCore builds each file name from the rule's message text and asks before overwriting an
' existing file. It then reloads the rule's full dataset, writes it with WriteXml, and finally
' reports how many of the selected rules were written. GetIsEnabled uses
' HasAnyFixedValidationRulesSelected, so the command stays off whenever a fixed rule is in the
' selection. The .cccvr.xml extension matches the file filter used by the import command.
Imports EvlaVan.TorbeRel.VallaDor
Imports System.Windows.Forms
Imports System.Xml
Imports System.IO

Public Class FENSALIXValidationRuleExportCommand
    Inherits CCCbaseGridCommand

    Protected Friend Sub New()
        SetProperties("Export Validation Rule...", "Export Validation Rule(s) to Validation Rule file(s)", BrivaBexResourcesLibrary.Export, New Keys() {Keys.Control Or Keys.Alt Or Keys.X})
    End Sub

    ''' <summary>
    ''' Returns True at the first fixed row it finds. Every selected row is cast to a validation
    ''' rule row, so a row of any other type throws.
    ''' </summary>
    Public ReadOnly Property HasAnyFixedValidationRulesSelected() As Boolean
        Get
            For Each dr As FENSALIXDataRow In Me.Grid.SelectedRows
                Dim dg As FENSALIX_DataValidationRuleRow = CType(dr, FENSALIX_DataValidationRuleRow)
                If dg.IsFixed Then
                    Return True
                End If
            Next
            Return False
        End Get
    End Property

    Public Overrides Function GetIsEnabled() As Boolean
        If MyBase.GetIsEnabled() Then
            ' At least one row must be selected, whether one row or several.
            If Me.Grid.IsSingleRecordSelected OrElse Me.Grid.AreMultipleRecordsSelected Then
                Return Not HasAnyFixedValidationRulesSelected
            End If
        End If

        Return False
    End Function

    Protected Overrides Sub ExecuteCore(ctl As Control)
        Dim fbrDialog As New FolderBrowserDialog()
        fbrDialog.Description = "Please select a folder to export to..."
        ' When the folder dialog is cancelled, nothing is written and no message is shown.
        If fbrDialog.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
            Dim strFilePath As String = ""
            ' This flag lives across the loop. After the user answers "Yes to All", later existing
            ' files are overwritten without asking again.
            Dim blnOverwriteAllFiles As Boolean = False
            Dim iNoOfSuccessfulExports As Integer = 0
            For Each drRow As FENSALIXDataRow In Me.Grid.SelectedRows
                Dim drValidationRule As FENSALIX_DataValidationRuleRow = CType(drRow, FENSALIX_DataValidationRuleRow)
                ' The path is the chosen folder joined with the message text, shortened by
                ' TruncateText to 30 and stripped of invalid file name characters, followed by
                ' ".cccvr.xml". Two rules whose shortened text is the same map to one file. The
                ' second rule then meets the overwrite prompt, because the first has just been
                ' written.
                strFilePath = Path.Combine(fbrDialog.SelectedPath, FENSALIXStringLibrary.RemoveCharactersFromString(Path.GetInvalidFileNameChars, FENSALIXStringLibrary.TruncateText(30, drValidationRule.MessageText, False)) & ".cccvr.xml")
                Dim blnContinue As Boolean = True
                If Not blnOverwriteAllFiles Then
                    If File.Exists(strFilePath) Then
                        Dim buttonOverwrite As New FENSALIXButtonOption("Yes", "Overwrite the current file")
                        Dim buttonSkipThisFile As New FENSALIXButtonOption("No", "Do not overwrite the current file and move on to the next file")
                        Dim buttonOverwriteAllFiles As New FENSALIXButtonOption("Yes to All", "Overwrite the current file and any other files that exist")
                        Dim buttonCancelExport As New FENSALIXButtonOption("Cancel", "Do not overwrite the current file and stop exporting files")
                        Dim UserResponse As FENSALIXButtonOption = FENSALIXMessagePresentation.ShowAskCustomQuestion("The file '" & strFilePath & "' already exists. Do you want to overwrite the file?", _
                                                                                   "Confirm File Overwrite", ctl.FindForm, ctl, MessageIconType.QuestionMessage, buttonOverwrite, buttonSkipThisFile, buttonOverwriteAllFiles, buttonCancelExport, Nothing)
                        If (UserResponse.Equals(buttonOverwrite)) Then
                            blnContinue = True
                        ElseIf (UserResponse.Equals(buttonSkipThisFile)) Then
                            blnContinue = False
                        ElseIf (UserResponse.Equals(buttonOverwriteAllFiles)) Then
                            blnContinue = True
                            blnOverwriteAllFiles = True
                        Else
                            ' "Cancel", or any other response, leaves the loop. The remaining
                            ' selected rules are not written, and the summary below reports a
                            ' partial export.
                            Exit For
                        End If
                    End If
                End If
                If blnContinue Then
                    Try
                        ' The rule is reloaded from storage instead of writing the grid row, so
                        ' the file holds the complete rule dataset. The import command reads this
                        ' back with ReadXml.
                        Dim ValidationRuleDataset As FENSALIXDataValidationRuleDataSet = FENSALIXObjectFactory.CreateObject(Of FENSALIXDataValidationRuleDataSet)(Me)
                        ValidationRuleDataset.LoadValidationRule(drValidationRule.DataValidationRuleID.Value)
                        ValidationRuleDataset.WriteXml(strFilePath)
                        iNoOfSuccessfulExports += 1
                    Catch exIO As IOException
                        ' Under debugging optimisation the IOException propagates. Otherwise it is
                        ' shown and the loop moves on to the next rule. Exceptions of other types
                        ' are not caught here.
                        If (FENSALIXEnvironmentLibrary.ShouldOptimiseForDebugging()) Then Throw
                        FENSALIXMessagePresentation.ShowExceptionMessage(exIO, ctl.FindForm, ctl)
                    End Try
                End If
            Next
            ' For example, with 5 rows selected, 1 skipped with "No" and 1 IOException, the
            ' message reads "Exported 3 of 5" as a persistent warning. When all 5 are written, a
            ' fading info message is shown.
            If iNoOfSuccessfulExports <> Me.Grid.SelectedRows.Length Then
                FENSALIXMessagePresentation.ShowMessage("Exported " & iNoOfSuccessfulExports & " of " & Me.Grid.SelectedRows.Length & " Validation Rule(s) to:" & vbNewLine & fbrDialog.SelectedPath & ". Some were not exported due to errors or being cancelled.", _
                                                   "Export Success", ctl.FindForm, ctl, MessageIconType.WarningMessage, MessageType.PersistantMessage)
            Else
                FENSALIXMessagePresentation.ShowMessage("Exported " & Me.Grid.SelectedRows.Length & " Validation Rule(s) to:" & vbNewLine & fbrDialog.SelectedPath, _
                                                   "Export Success", ctl.FindForm, ctl, MessageIconType.InfoMessage, MessageType.FadingMessage)
            End If
        End If
    End Sub

End Class
