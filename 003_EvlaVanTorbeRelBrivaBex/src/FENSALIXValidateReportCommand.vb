' Validates each report selected in the grid and shows one combined result message. For each
' selection it loads the definition by ID, runs Validate, and prefixes every broken rule with the
' item's kind and name. An item with no broken rules adds a success line instead. The success or
' error title and icon depend on the combined list, including those success lines.
Imports EvlaVan.TorbeRel.VallaDor
Public Class FENSALIXValidateReportCommand
    Inherits CCCbaseReportGridCommand

    Public Sub New()
        Me.New("Validate the Selected Report Definition(s)")
    End Sub
    Public Sub New(ByVal CommandDescription As String)
        Me.SetProperties("Validate", _
                        CommandDescription, _
            BrivaBexResourcesLibrary.ValidateSmall, _
            New Keys() {Keys.V Or Keys.Alt Or Keys.Control})

    End Sub
    Protected Overrides Sub ExecuteCore(ByVal ctl As System.Windows.Forms.Control)
        Dim blrVal As New FENSALIXBrokenRulesList
        Dim strRptType As String = Nothing

        For Each drw As FENSALIX_ReportRow In Me.Grid.SelectedRows
            Dim rptname As String = drw.ReportName
            ' ReportID must have a value, or .Value throws. A missing definition fails the
            ' CheckNotNothing check.
            Dim rptds As FENSALIXReportDataSet = FENSALIXMetaData.GetReport(drw.ReportID.Value)
            FENSALIXCheck.CheckNotNothing(rptds, "ReportDataSet")
            ' Len(Nothing) is 0, so the kind is taken from the first selected item only. Every
            ' later prefix and the title use that word, even when later items are of the other
            ' kind.
            If Len(strRptType) = 0 Then
                If rptds.ReportRow.IsReport.Value Then
                    strRptType = "Report"
                Else
                    strRptType = "Message"
                End If
            End If

            Dim blr As FENSALIXBrokenRulesList = rptds.Validate(True)
            If blr IsNot Nothing Then
                For Each b As FENSALIXBrokenRule In blr
                    b.Description = "Error in " & LCase(strRptType) & " '" & rptname & "': " & b.Description
                Next
            End If
            ' A Nothing result from Validate counts as success.
            If blr Is Nothing OrElse blr.IsAllValid() Then
                blrVal.Add(String.Format("'{0}' has been validated successfully.", rptname))
            Else
                blrVal.AppendRules(blr)
            End If
        Next
        ' With nothing selected, the title falls back to "Report" and the message has no lines.
        If Len(strRptType) = 0 Then
            strRptType = "Report"
        End If
        ' Warnings alone still give the success title and the info icon.
        If blrVal.IsAllValidAllowWarnings() Then
            FENSALIXMessagePresentation.ShowMessage(blrVal.GetBrokenRulesText(), _
                                               strRptType & " Validation: Success", _
                                               ctl.FindForm, ctl, _
                                               MessageIconType.InfoMessage)
        Else
            FENSALIXMessagePresentation.ShowMessage(blrVal.GetBrokenRulesText(), _
                                               strRptType & " Validation: Errors", _
                                               ctl.FindForm, ctl, _
                                               MessageIconType.ErrorMessage)
        End If

    End Sub

End Class
