' Wizard step that edits the source URL of the first report row in MyReportDefinition. Arriving
' fills the box, cancelling stores the text unchecked, and validating checks the URL when moving
' forward and then always stores it.
Imports EvlaVan.TorbeRel.VallaDor
Imports System.IO
Public Class FENSALIXReportBuilderStep_SelectWebReportURL

    Protected Overrides Sub OnWizardArriveAtStep(ByVal sender As System.Object, ByVal e As WizardArgs)
        txtURL.Text = MyReportDefinition.Report(0).ReportSourceURL
    End Sub

    Protected Overrides Sub OnWizardCancelStep(ByVal sender As System.Object, ByVal e As WizardArgs)
        StoreChanges()
    End Sub

    Protected Overridable Sub StoreChanges()
        MyReportDefinition.Report(0).ReportSourceURL = txtURL.Text
    End Sub

    Protected Overrides Sub OnWizardValidateStep(ByVal sender As System.Object, ByVal e As WizardArgs)
        ' Despite their names, these two locals hold the old and new source URL.
        Dim OldSQLReportServer As String = MyReportDefinition.Report(0).ReportSourceURL
        Dim NewSQLReportServer As String = txtURL.Text
        If e.Direction = NavigationDirection.Forward Then
            ' Checks run only when moving forward and the URL has changed, ignoring case.
            If Not String.Equals(NewSQLReportServer, OldSQLReportServer, StringComparison.OrdinalIgnoreCase) Then
                If Len(NewSQLReportServer.Trim) = 0 Then
                    e.BrokenRules.Add("The URL cannot be blank", EnforcementLevel.StrictEnforcement)
                Else
                    If e.BrokenRules.IsAllValid Then
                        ' This check runs only when no rule is broken yet. The warning is raised
                        ' only if the text is neither a reachable URL nor an existing file path,
                        ' so a local file path is accepted.
                        If FENSALIXValidationLibrary.DoesURLExist(NewSQLReportServer, False) = False AndAlso System.IO.File.Exists(NewSQLReportServer) = False Then
                            e.BrokenRules.Add(String.Concat("The URL '", NewSQLReportServer, "' does not appear to be valid at this time, please check you have entered it correctly"), EnforcementLevel.WarningEnforcement)
                        End If
                    End If
                End If
            End If
        End If

        ' The URL is stored regardless of direction or broken rules.
        MyReportDefinition.Report(0).ReportSourceURL = NewSQLReportServer
    End Sub

End Class
