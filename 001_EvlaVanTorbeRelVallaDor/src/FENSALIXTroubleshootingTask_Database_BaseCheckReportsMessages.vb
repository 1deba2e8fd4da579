' Shared base for the report and message checks. It loads only the key and name of every row
' flagged as a report or message, then reloads each one in full, validates it and, for dashboard
' or dialler reports, renders it to an in-memory image to show it runs. Failures in loading,
' validating and rendering are caught per item and recorded as strict broken rules, captioned with
' the row's name and stage, so the loop goes on. A cancel request from the job ends the loop
' early.
Imports System.IO

Public MustInherit Class FENSALIXTroubleshootingTask_Database_BaseCheckReportsMessages
    Inherits FENSALIXBaseTroubleshootingTask

#Region " Abstract Properties "

    ''' <summary>
    ''' Whether checking reports or messages
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Protected MustOverride ReadOnly Property CheckReports() As Boolean

#End Region

#Region " Overriden Static Read Only Properties "

    Public Overrides ReadOnly Property TaskName() As String
        Get
            If Me.CheckReports = True Then
                Return "Check Reports"
            Else
                Return "Check Messages"
            End If
        End Get
    End Property

#End Region

#Region " Constructor "

    Protected Sub New()
        'nufink
    End Sub

#End Region

#Region " Get The Reports / Messages "

    Private Function GetReportsMessagesToCheck() As FENSALIX_ReportRow()
        'Load everything into memory once
        Dim dt As FENSALIX_ReportDataTable = FENSALIXObjectFactory.CreateObject(Of FENSALIX_ReportDataTable)()
        Dim dv As FENSALIXDataViewDataSet = FENSALIXDataViewDataSet.CreateDataView(dt)
        ' Only the key columns and ReportName are needed here: ReportID to reload each report, and
        ' ReportName for captions.
        dv.Columns.AddPKColumns()
        dv.Columns.EnsureColumnIsSelected(False, False, dt.ReportNameColumn)
        If Me.CheckReports = True Then
            dv.Filters.SetColumnFilter(dt.IsReportColumn, True)
        Else
            dv.Filters.SetColumnFilter(dt.IsMessageColumn, True)
        End If
        dt.TableAdapter.Load(dt, dv)
        ' An empty filter makes Select return every loaded row.
        Return dt.Select("")

    End Function

#End Region

    Private Function GetReportMessageCaption(ByVal Report As FENSALIXReportDataSet) As String
        Return GetReportMessageCaption(Report.ReportRow)
    End Function

    ''' <summary>
    ''' For a row named Sales this gives "Report (Sales)" when checking reports and "Message
    ''' (Sales)" otherwise.
    ''' </summary>
    Private Function GetReportMessageCaption(ByVal ReportRow As FENSALIX_ReportRow) As String
        If Me.CheckReports = True Then
            Return "Report (" & ReportRow.ReportName & ")"
        End If
        Return "Message (" & ReportRow.ReportName & ")"
    End Function

    Private Function CheckReportCanExecute(ByVal Report As FENSALIXReportDataSet, ByVal rules As FENSALIXBrokenRulesList) As Boolean
        FENSALIXCheck.CheckCondition(Report IsNot Nothing AndAlso Report.ReportRow.IsReport.HasValue AndAlso Report.ReportRow.IsReport.Value, "Cannot test execute messages")
        ' These preconditions sit outside the Try, so a missing ReportSourceID leaves ExecuteCore
        ' as an exception instead of becoming an Executing rule.
        FENSALIXCheck.CheckCondition(Report.ReportRow.ReportSourceID.HasValue, "ReportSource unknown")
        ' Only dashboard and dialler sources are rendered; any other source returns False and adds
        ' no rule.
        If Report.ReportRow.ReportSourceID.Value = ReportSource.DashBoard OrElse Report.ReportRow.ReportSourceID.Value = ReportSource.Dialler Then

            Try

                'Run the report and ensure it actually renders
                Dim ReportClone As FENSALIXReportDataSet = Report.Copy()
                Dim userview As New FENSALIXReportUserViews(ReportClone, ReportClone.CreateDefaultUserViewForReport(False), ReportClone.CreateDefaultUserViewForReportDataSource())
                ' The image is written to memory and then thrown away; all that matters is whether
                ' the render throws.
                Using writer As New MemoryStream()

                    'Run the report
                    Using scope As FENSALIXTransactionScope = userview.Report.CreateTransactionScope()
                        Using Viewer As CCCRDLReportLoader = FENSALIXObjectFactory.CreateObject(Of CCCRDLReportLoader)()
                            Viewer.ReportViewerHelper.LoadInDashboard = False
                            Viewer.Initialise(userview, False)
                            Viewer.LoadReport(Nothing, False, False)
                            Viewer.RenderReport(RenderFormat.Image, writer, False, Nothing)
                        End Using
                        ' Complete is reached only after rendering succeeds; an exception skips it
                        ' before the scope is disposed.
                        scope.Complete()
                    End Using

                End Using

                Return True
            Catch ex As Exception
                rules.Add(GetReportMessageCaption(Report) & ": Executing; " & FENSALIXBaseTroubleshootingTask.GetFullException(ex), EnforcementLevel.StrictEnforcement)
                Return False
            End Try

        End If
        Return False
    End Function

    Private Sub CheckReportMessage(ByVal Report As FENSALIXReportDataSet, ByVal rules As FENSALIXBrokenRulesList)
        Dim brokenrules As FENSALIXBrokenRulesList
        Try
            ' An invalid result or an exception adds one Validating rule and returns, which skips
            ' the render test.
            brokenrules = Report.Validate(True)
            If brokenrules IsNot Nothing AndAlso Not brokenrules.IsAllValid Then
                Dim sb As String = brokenrules.GetBrokenRulesText()
                rules.Add(GetReportMessageCaption(Report) & ": Validating; " & sb, EnforcementLevel.StrictEnforcement)
                Return
            End If
        Catch ex As Exception
            rules.Add(GetReportMessageCaption(Report) & ": Validating; " & FENSALIXBaseTroubleshootingTask.GetFullException(ex), EnforcementLevel.StrictEnforcement)
            Return
        End Try

        'Get report to actually execute
        If Report.ReportRow.IsReport.HasValue AndAlso Report.ReportRow.IsReport.Value Then
            ' The IsReport guard above keeps message rows away from the CheckCondition here, which
            ' would throw for them.
            Me.CheckReportCanExecute(Report, rules)
        End If
    End Sub

#Region " Execute Tests "

    Protected Overrides Sub ExecuteCore(ByVal Issues As FENSALIXTroubleshootingTaskIssues)

        'Get the reports to check
        Dim ReportsToCheck() As FENSALIX_ReportRow = GetReportsMessagesToCheck()

        'Now check each one
        For Each ReportRow As FENSALIX_ReportRow In ReportsToCheck
            Dim Report As FENSALIXReportDataSet = Nothing
            Try
                ' Any failure here, including a null ReportID, becomes a Loading rule and leaves
                ' Report as Nothing, so that row is skipped.
                Report = FENSALIXMetaData.GetReport(ReportRow.ReportID.Value)
            Catch ex As Exception
                Issues.BrokenRules.Add(GetReportMessageCaption(ReportRow) & ": Loading; " & FENSALIXBaseTroubleshootingTask.GetFullException(ex), EnforcementLevel.StrictEnforcement)
            End Try
            If Report IsNot Nothing Then
                CheckReportMessage(Report, Issues.BrokenRules)
            End If

            'Stop checking if the user wants to cancel
            If Me.GetShouldCancelTask = True Then
                ' Cancel is checked only after each item is done; rules gathered so far are still
                ' returned by the base Execute.
                Exit Sub
            End If
        Next

    End Sub

#End Region

End Class
