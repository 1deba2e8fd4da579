' Previews a report in paper format from the toolbar. The command appears only for paper chart
' reports from standard or container sources while reporting is enabled. Its caption and
' description change to dashboard wording when the dashboard option is on and the report is
' available from dashboards. Otherwise they fall back to chart wording, or to the base text when
' the flags are not set.
Imports EvlaVan.TorbeRel.VallaDor

Public Class FENSALIXPreviewChartOnlyReportCommand
    Inherits CCCbaseReportToolbarCommand

#Region " Constructor "

    Public Sub New()
        MyBase.New()

        ' Default caption and icon; GetCommandName and GetCommandDescription replace the text for
        ' chart reports.
        SetProperties("Preview Paper", _
            "Preview the Paper Report Format", _
            BrivaBexResourcesLibrary.Toolbar_PreviewPaper)

    End Sub

#End Region

#Region " Public Functions "

    Protected Overrides Sub ExecuteInnerCore(ByVal Report As FENSALIXReportDataSet, ByVal UserViewReport As FENSALIXDataViewDataSet, ByVal UserViewDataSource As FENSALIXDataViewDataSet, ByVal ctl As System.Windows.Forms.Control)
        ' Paper format is passed explicitly, together with the toolbar's
        ' PreventDefaultViewsLoading setting.
        FENSALIXReportLibrary.PreviewReport(Report, UserViewReport, UserViewDataSource, ctl.FindForm, ReportFormat.Paper, Toolbar.PreventDefaultViewsLoading)
    End Sub

    Public Overrides Function GetIsVisible() As Boolean
        ' When the base command is hidden, no report flags are checked.
        Dim blnIsVisible As Boolean = MyBase.GetIsVisible()
        If blnIsVisible Then
            With Me.Toolbar.ReportDataRow
                ' Every condition must hold; a null IsPaper or IsChart counts as False through
                ' GetValueOrDefault.
                blnIsVisible = blnIsVisible AndAlso _
                    (.ReportSourceID.GetValueOrDefault = ReportSource.Standard OrElse _
                     .ReportSourceID.GetValueOrDefault = ReportSource.Standard OrElse _
                     .ReportSourceID.GetValueOrDefault = ReportSource.Container) AndAlso _
                    .IsPaper.GetValueOrDefault AndAlso _
                    .IsChart.GetValueOrDefault AndAlso _
                    FENSALIXFeatures.IsReportingEnabled
            End With
        Else
            blnIsVisible = False
        End If
        Return blnIsVisible
    End Function

    ''' <summary>
    ''' With IsPaper and IsChart both True and the dashboard option off, this gives "Preview Chart
    ''' Report"; any null or False flag falls through to the base name.
    ''' </summary>
    Protected Overrides Function GetCommandName() As String
        If Toolbar.ReportDataRow IsNot Nothing Then
            If Toolbar.ReportDataRow.IsPaper.HasValue Then
                If Toolbar.ReportDataRow.IsPaper.Value Then
                    If Toolbar.ReportDataRow.IsChart.HasValue Then
                        If Toolbar.ReportDataRow.IsChart.Value Then
                            If FENSALIXFeatures.IsReportBuilderDashboardOptionEnabled Then
                                If Me.ReportDataRow.IsAvailableFromDashBoards.GetValueOrDefault Then
                                    Return "Preview Dashboard Report"
                                End If
                            End If

                            Return "Preview Chart Report"

                        End If
                    End If
                End If
            End If

            Return MyBase.GetCommandName()
        Else
            Return MyBase.GetCommandName()
        End If

    End Function

    ''' <summary>
    ''' Follows the same flag chain as GetCommandName, so name and description always agree on the
    ''' dashboard or chart wording.
    ''' </summary>
    Protected Overrides Function GetCommandDescription() As String
        If Toolbar.ReportDataRow IsNot Nothing Then
            If Toolbar.ReportDataRow.IsPaper.HasValue Then
                If Toolbar.ReportDataRow.IsPaper.Value Then
                    If Toolbar.ReportDataRow.IsChart.HasValue Then
                        If Toolbar.ReportDataRow.IsChart.Value Then
                            If FENSALIXFeatures.IsReportBuilderDashboardOptionEnabled Then
                                If Me.ReportDataRow.IsAvailableFromDashBoards.GetValueOrDefault Then
                                    Return "Preview report as it would appear in the web dashboard"
                                End If
                            End If

                            Return "Preview Chart only Report"

                        End If
                    End If
                End If
            End If

            Return MyBase.GetCommandDescription()
        Else
            Return MyBase.GetCommandDescription()
        End If

    End Function
#End Region

End Class
