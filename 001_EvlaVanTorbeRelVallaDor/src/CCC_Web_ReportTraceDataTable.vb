' Records how long report-generation steps take, in a trace table in the main system database. The
' report-based overload checks that tracing is on and that the report has an ID. It then passes
' the ID, session and trace date to the main overload. That overload reuses the single row that
' matches session, report and description, or else creates a new row, then saves. Both overloads
' catch every exception, so a failed trace never reaches the caller.
Imports System.Data
Imports System.Web
Imports EvlaVan.TorbeRel.VallaDor.CCCBlankLibrary

Public Class CCC_Web_ReportTraceDataTable
    Inherits baseCCC_Web_ReportTraceDataTable

    <System.Obsolete("Use CCCObjectFactory to create this DataTable")> _
    Public Sub New()
    End Sub

    Protected Sub New(ByVal ThisOverloadIgnoresObsoleteWarning As Boolean)
    End Sub

    Public Overrides Sub JustBuiltSelectCommandText(ByVal CommandText As String)
        MyBase.JustBuiltSelectCommandText(CommandText)
    End Sub

    Overloads Shared Sub LogWebReportTrace(ByVal Report As CCCReportDataSet, ByVal Description As String, ByVal watch As Stopwatch, Optional ByVal TraceNote As String = "")
        Try
            ' Each guard exits quietly: if there is no report, tracing is off, or there is no
            ' ReportID, nothing is logged.
            If Report Is Nothing Then
                Exit Sub
            End If

            If Not Report.TraceReportGeneration Then
                Exit Sub
            End If

            If Not Report.ReportID.HasValue Then
                Exit Sub
            End If

            Dim ReportID As Guid = Report.ReportID.Value
            Dim LogDate As DateTime = Report.TraceReportDate
            LogWebReportTrace(Report.ReportID.Value, Description, watch, Report.ReportDataSessionID, LogDate, TraceNote)

        Catch ex As Exception
            'Continue;  No error trace should cause a dump
        End Try
    End Sub

    Overloads Shared Sub LogWebReportTrace(ByVal ReportID As Guid, ByVal Description As String, ByVal watch As Stopwatch, ByVal ReportDataSessionID As String, ByVal LogDate As DateTime, Optional ByVal TraceNote As String = "")
        Try
            Dim dbInfo As CCCDatabaseConnectInfo = CCCDatabaseConnectInfo.MainSystemDatabaseDBInfo    ' Always log to the system database, so reports can be switched
            Dim newReportTrace As CCC_Web_ReportTraceRow = Nothing

            Dim cccReportTrace As CCC_Web_ReportTraceDataTable = CCCObjectFactory.CreateObject(Of CCC_Web_ReportTraceDataTable)()
            ' With a blank session id the lookup is skipped, so every call inserts a fresh row
            ' instead of updating one.
            If Not IsBlank(ReportDataSessionID) Then    'If the session id is blank, we don't know the exactly session in the system database
                Dim dv As CCCDataViewDataSet = CCCDataViewDataSet.CreateDataView(cccReportTrace)
                dv.Columns.AddDBColumns(False, False)
                dv.Filters.SetColumnFilter(cccReportTrace.ReportDataSessionIDColumn, ReportDataSessionID)
                dv.Filters.SetColumnFilter(cccReportTrace.ReportIDColumn, ReportID)
                dv.Filters.SetColumnFilter(cccReportTrace.DescriptionColumn, Description)
                cccReportTrace.TableAdapter.LoadFromOtherDatabase(cccReportTrace, dv, dbInfo)
                ' Zero matches and several matches both lead to creating a new row, so only a
                ' unique match is updated in place.
                If cccReportTrace.Count = 1 Then
                    newReportTrace = cccReportTrace(0)
                End If
            End If

            If newReportTrace Is Nothing Then
                ' Identity columns are set only on new rows; a matched row keeps them and receives
                ' only new timing, date and note.
                newReportTrace = CType(cccReportTrace.NewRowWithDefaults(), CCC_Web_ReportTraceRow)
                newReportTrace.ReportID = ReportID
                newReportTrace.ReportDataSessionID = ReportDataSessionID
                newReportTrace.Description = Description
            End If
            ' CInt overflows once ElapsedMilliseconds passes Integer.MaxValue, about 24.8 days;
            ' the Catch swallows that exception and nothing is saved.
            newReportTrace.TimeElapsed = CInt(watch.ElapsedMilliseconds)
            newReportTrace.LogDate = LogDate
            newReportTrace.TraceNote = TraceNote
            ' A row loaded from the database is already attached; only a newly created, detached
            ' row has to be added before saving.
            If newReportTrace.RowState = DataRowState.Detached Then
                cccReportTrace.Rows.Add(newReportTrace)
            End If
            cccReportTrace.TableAdapter.SaveToOtherDatabase(cccReportTrace, dbInfo)

        Catch ex As Exception
            'Continue;  No error trace should cause a dump
        End Try
    End Sub

End Class
