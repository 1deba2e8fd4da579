' Wizard step that edits the report server and path of the first report row in MyReportDefinition,
' along with whether that report is offered on dashboards. Arriving copies the stored values into
' the text boxes and the dashboard control. Cancelling copies the boxes back without any checks.
' Validating saves the dashboard options, checks the server and path only when moving forward, and
' then writes both back whatever the outcome.
Imports EvlaVan.TorbeRel.VallaDor
Public Class FENSALIXReportBuilderStep_SelectSQLReportURL

    Protected Overrides Sub OnWizardArriveAtStep(ByVal sender As System.Object, ByVal e As WizardArgs)
        txtReportServer.Text = MyReportDefinition.Report(0).SQLReportServer
        txtPath.Text = MyReportDefinition.Report(0).SQLReportPath
        FensalixMakeChartAvailableFromDashboardOptions1.Initialise(MyReportDefinition)

        SetUpDashboardOptions()
        LoadDashboardOptions()

        ' When the definition replaces an existing report (ReportIDToReplace has a value), the
        ' dashboard control is locked, so its settings cannot be changed on this step.
        If MyReportDefinition.ReportRow.ReportIDToReplace.HasValue = True Then
            FensalixMakeChartAvailableFromDashboardOptions1.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Cancelling keeps the typed text in the definition without running any validation.
    ''' </summary>
    Protected Overrides Sub OnWizardCancelStep(ByVal sender As System.Object, ByVal e As WizardArgs)
        StoreChanges()
    End Sub

    Protected Overridable Sub StoreChanges()
        MyReportDefinition.Report(0).SQLReportServer = txtReportServer.Text
        MyReportDefinition.Report(0).SQLReportPath = txtPath.Text
    End Sub

    Protected Overrides Sub OnWizardValidateStep(ByVal sender As System.Object, ByVal e As WizardArgs)
        ' Dashboard options are saved first, in either navigation direction, before any server or
        ' path rule can be raised.
        SaveDashboardOptions()

        txtReportServer.Text = FENSALIXValidationLibrary.EnsureURLStartsWithAPrefix(txtReportServer.Text, "http://")
        Dim NewSQLReportServer As String = txtReportServer.Text
        Dim newSQLReportPath As String = txtPath.Text

        Dim OldSQLReportServer As String = MyReportDefinition.Report(0).SQLReportServer
        Dim OldSQLReportPath As String = MyReportDefinition.Report(0).SQLReportPath

        If e.Direction = NavigationDirection.Forward Then
            If Not String.Equals(NewSQLReportServer, OldSQLReportServer, StringComparison.OrdinalIgnoreCase) _
                OrElse Not String.Equals(newSQLReportPath, OldSQLReportPath, StringComparison.OrdinalIgnoreCase) Then
                If NewSQLReportServer.Trim = "" Then
                    e.BrokenRules.Add("the Server was blank", EnforcementLevel.StrictEnforcement)
                Else
                    ' The network lookup is skipped if any rule is already broken, and an
                    ' unreachable server is only a warning, so the user can still go on.
                    If e.BrokenRules.IsAllValid Then
                        If FENSALIXValidationLibrary.DoesURLExist(NewSQLReportServer, False) = False Then
                            e.BrokenRules.Add(String.Concat("The server '", NewSQLReportServer, "' may not be valid"), EnforcementLevel.WarningEnforcement)
                        End If
                    End If
                End If
                ' Unlike the server, the path is not trimmed, so a path made only of spaces passes
                ' this check.
                If newSQLReportPath = "" Then
                    e.BrokenRules.Add("the Path was blank", EnforcementLevel.StrictEnforcement)
                End If
            End If
        End If

        ' Both values are stored even when rules were broken or the user moved back.
        MyReportDefinition.Report(0).SQLReportServer = NewSQLReportServer
        MyReportDefinition.Report(0).SQLReportPath = newSQLReportPath
    End Sub

    Private Sub SetUpDashboardOptions()
        ' GetValueOrDefault treats a null IsReport as False, which hides the control.
        If MyReportDefinition.Report(0).IsReport.GetValueOrDefault AndAlso FENSALIXFeatures.IsReportBuilderDashboardOptionEnabled Then
            FensalixMakeChartAvailableFromDashboardOptions1.Visible = True
        Else
            FensalixMakeChartAvailableFromDashboardOptions1.Visible = False
        End If

    End Sub

    Private Sub LoadDashboardOptions()
        Dim ShowInDashboard = False
        Dim AlternateReport As System.Guid? = Nothing

        ' ShowInDashboard stays False while the feature is off, and the alternate report ID is
        ' passed to the control only when the report is shown in dashboards; otherwise it is
        ' Nothing.
        With MyReportDefinition.Report(0)
            If FENSALIXFeatures.IsReportBuilderDashboardOptionEnabled Then
                ShowInDashboard = (.IsAvailableFromDashBoards.HasValue _
                                AndAlso .IsAvailableFromDashBoards.Value)
            End If

            If ShowInDashboard = True Then
                AlternateReport = .DashboardAlternateReportID
            End If

        End With
        FensalixMakeChartAvailableFromDashboardOptions1.SetValues(ShowInDashboard, AlternateReport)
    End Sub

    Private Sub SaveDashboardOptions()
        With MyReportDefinition.Report(0)
            If FENSALIXFeatures.IsReportBuilderDashboardOptionEnabled Then
                .IsAvailableFromDashBoards = FensalixMakeChartAvailableFromDashboardOptions1.ShowInDashboard

                ' The alternate report is kept only when the report is shown in dashboards, and a
                ' null ShowInDashboard counts as False.
                If .IsAvailableFromDashBoards.GetValueOrDefault = True Then
                    .DashboardAlternateReportID = FensalixMakeChartAvailableFromDashboardOptions1.AlternateReportID
                Else
                    .DashboardAlternateReportID = Nothing
                End If
            Else
                ' With the feature off, both dashboard fields are cleared, so an earlier setting
                ' is not carried forward.
                .IsAvailableFromDashBoards = False
                .DashboardAlternateReportID = Nothing
            End If
        End With
    End Sub
End Class
