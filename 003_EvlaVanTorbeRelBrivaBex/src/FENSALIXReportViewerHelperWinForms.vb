' Wraps a WinForms ReportViewer so the base report helper can run reports in local processing
' mode: overrides provide or create the viewer, load report and subreport definitions, attach data
' tables, refresh, and render to a caller's stream. A stack of LocalReport objects tracks
' drill-through levels: ResetReportViewerCore seeds it with the viewer's own report, the
' LocalReport property reads its top, and BackToParentReport pops it together with the base's data
' loader stack. Viewer events are wired in Initialise and unhooked in Dispose, which also disposes
' a viewer the helper created itself. A second class is a base grid command that enables itself
' from the grid selection and resolves the selected row to a report data set or a printable item.
Imports System.Text
Imports Microsoft.Reporting.WinForms
Imports EvlaVan.TorbeRel.VallaDor
Imports System.Data

Public Class FENSALIXReportViewerHelperWinForms
    Inherits CCCbaseReportViewerHelper

    ''' <summary>
    ''' The viewer in use. m_ReportViewerCreated is set only when EnsureHasReportViewer had to
    ''' construct one, so Dispose disposes only a viewer this helper owns.
    ''' </summary>
    Private m_ReportViewer As ReportViewer
    Private m_ReportViewerCreated As ReportViewer
    Private _ReportViewerScreen As ICCCReportViewer

    Private _ReportView_ViewPanelAutoHide As Boolean
    Private _ReportView_CriteriaPanelAutoHide As Boolean


    ''' <summary>
    ''' Optional. When set, drill-through bookmark navigation disables its control panels and
    ''' BackToParentReport re-enables them.
    ''' </summary>
    Public Property ReportViewerScreen() As ICCCReportViewer
        Get
            Return _ReportViewerScreen
        End Get
        Set(ByVal Value As ICCCReportViewer)
            _ReportViewerScreen = Value
        End Set
    End Property

    Protected Property ReportView_ViewPanelAutoHide() As Boolean
        Get
            Return _ReportView_ViewPanelAutoHide
        End Get
        Set(ByVal value As Boolean)
            _ReportView_ViewPanelAutoHide = value
        End Set
    End Property

    Protected Property ReportView_CriteriaPanelAutoHide() As Boolean
        Get
            Return _ReportView_CriteriaPanelAutoHide
        End Get
        Set(ByVal value As Boolean)
            _ReportView_CriteriaPanelAutoHide = value
        End Set
    End Property


    ''' <summary>
    ''' ReplacementSubReports is assigned before the main Initialise, so it is already in place when
    ''' the viewer is reset there.
    ''' </summary>
    Public Sub Initialise(ByVal ReportViewer As ReportViewer, ByVal ReplacementSubReports() As FENSALIXReportDataSet)
        Me.ReplacementSubReports = ReplacementSubReports

        Initialise(ReportViewer)

    End Sub

    ''' <summary>
    ''' The screen is assigned after Initialise; the handlers that read it run only on later viewer
    ''' events.
    ''' </summary>
    Public Sub Initialise(ByVal ReportViewer As ReportViewer, ByVal ReportViewerScreen As ICCCReportViewer)
        Initialise(ReportViewer)
        Me.ReportViewerScreen = ReportViewerScreen
    End Sub

    Public Sub Initialise(ByVal ReportViewer As ReportViewer)
        ' Assigned first, so any EnsureHasReportViewer call reached from the steps below finds a
        ' viewer instead of creating another.
        m_ReportViewer = ReportViewer

        If Not m_ReportViewer Is Nothing AndAlso Not m_ReportViewer.LocalReport Is Nothing _
             AndAlso Not m_ReportViewer.LocalReport.EnableHyperlinks Then
            m_ReportViewer.LocalReport.EnableHyperlinks = True
        End If

        If Not m_ReportViewer.LocalReport.EnableExternalImages Then
            m_ReportViewer.LocalReport.EnableExternalImages = True
        End If

        If m_ReportViewer.ShowBackButton Then
            m_ReportViewer.ShowBackButton = False
        End If
        If m_ReportViewer.ShowRefreshButton Then
            m_ReportViewer.ShowRefreshButton = False
        End If
        If m_ReportViewer.ShowStopButton Then
            m_ReportViewer.ShowStopButton = False
        End If

        ResetReportViewer(True)

        FENSALIXReportLibrary.SetDisplayMode(m_ReportViewer, Me.LoadInDashboard)

        ' Removing a handler that is not attached does nothing, so remove-then-add leaves exactly
        ' one subscription even when Initialise runs again on the same viewer.
        RemoveHandler m_ReportViewer.ReportError, AddressOf ReportErrorEventHandler
        AddHandler m_ReportViewer.ReportError, AddressOf ReportErrorEventHandler

        RemoveHandler m_ReportViewer.RenderingComplete, AddressOf RenderingCompleteEventHandler
        AddHandler m_ReportViewer.RenderingComplete, AddressOf RenderingCompleteEventHandler

        RemoveHandler m_ReportViewer.BookmarkNavigation, AddressOf BookmarkNavigationEventHandler
        AddHandler m_ReportViewer.BookmarkNavigation, AddressOf BookmarkNavigationEventHandler
    End Sub

    ''' <summary>
    ''' Creates a viewer only when none was supplied, so rendering can run without one passed in.
    ''' Initialise then sets m_ReportViewer, so later calls skip creation.
    ''' </summary>
    Protected Overrides Sub EnsureHasReportViewer()
        If m_ReportViewer Is Nothing Then
            m_ReportViewerCreated = New ReportViewer

            m_ReportViewerCreated.LocalReport.EnableExternalImages = True
            If Not m_ReportViewerCreated.LocalReport.EnableHyperlinks Then
                m_ReportViewerCreated.LocalReport.EnableHyperlinks = True
            End If

            m_ReportViewerCreated.ShowProgress = False
            Initialise(m_ReportViewerCreated)
        End If
    End Sub

    ''' <summary>
    ''' Returns the viewer to a clean local-mode state. Reset can give the viewer a new LocalReport,
    ''' so the flags are applied again afterwards and the stack is rebuilt with one entry, the
    ''' current LocalReport, discarding any drill-through levels.
    ''' </summary>
    Protected Overrides Sub ResetReportViewerCore()
        EnsureHasReportViewer()

        ' Zero milliseconds before the wait control appears.
        m_ReportViewer.WaitControlDisplayAfter = 0
        m_ReportViewer.Reset()

        If m_ReportViewer.LocalReport IsNot Nothing Then
            m_ReportViewer.LocalReport.EnableExternalImages = True
        End If

        If Not m_ReportViewer.LocalReport.EnableHyperlinks Then
            m_ReportViewer.LocalReport.EnableHyperlinks = True
        End If

        m_ReportViewer.ProcessingMode = ProcessingMode.Local
        m_ReportViewer.ShowDocumentMapButton = False
        m_ReportViewer.DocumentMapCollapsed = True
        m_ReportViewer.DocumentMapWidth = 0

        LocalReportStack.Clear()
        LocalReportStack.Push(m_ReportViewer.LocalReport)
    End Sub

    ''' <summary>
    ''' The bottom entry is the viewer's own LocalReport; the top is the report currently shown.
    ''' BackToParentReport pops one level.
    ''' </summary>
    Protected Property LocalReportStack As System.Collections.Generic.Stack(Of LocalReport) = New System.Collections.Generic.Stack(Of LocalReport)

    ''' <summary>
    ''' Reading this can create a viewer through EnsureHasReportViewer. Nothing comes back only when
    ''' the stack is empty.
    ''' </summary>
    Protected Friend ReadOnly Property LocalReport() As LocalReport
        Get
            EnsureHasReportViewer()

            If LocalReportStack.Count = 0 Then
                Return Nothing
            End If
            Return LocalReportStack.Peek
        End Get
    End Property

    ''' <summary>
    ''' A Nothing table is rejected by the check. When there is no current report, the table is
    ''' silently not attached.
    ''' </summary>
    Protected Overrides Sub AddReportDataSourceCore(ByVal ReportDataTable As DataTable, ByVal DataSourceName As String)
        FENSALIXCheck.CheckNotNothing(ReportDataTable, NameOf(ReportDataTable))

        Dim Dsource As ReportDataSource = Nothing
        If LocalReport IsNot Nothing Then
            Dsource = New ReportDataSource(DataSourceName, ReportDataTable)
            LocalReport.DataSources.Add(Dsource)
        End If
    End Sub

    ''' <summary>
    ''' Each data source is detached from its table before the collection is cleared. Exceptions
    ''' from the table cleanup are swallowed, so one failing table does not stop the rest from being
    ''' released.
    ''' </summary>
    Protected Overrides Sub ClearDataSources()
        If LocalReport IsNot Nothing Then
            For Each dsource As ReportDataSource In LocalReport.DataSources
                Dim DataTable = TryCast(dsource.Value, DataTable)
                If DataTable IsNot Nothing Then
                    Try
                        DataTable.Dispose()
                        DataTable.Clear()
                    Catch ex As Exception
                        ' Do Nothing
                    End Try
                End If
                dsource.Value = Nothing
            Next
            LocalReport.DataSources.Clear()
        End If

    End Sub

    ''' <summary>
    ''' Applies only to the current stack top, so after a drill-through it loads into that level's
    ''' report. The reader's base stream must be seekable, since its Position is set.
    ''' </summary>
    Protected Overrides Sub LoadReportDefinitionCore(ByVal ReportRDL As IO.StreamReader, ByVal DisplayName As String)
        If LocalReport IsNot Nothing Then
            If Not LocalReport.EnableHyperlinks Then
                LocalReport.EnableHyperlinks = True
            End If
            LocalReport.DisplayName = DisplayName
            ReportRDL.BaseStream.Position = 0
            LocalReport.LoadReportDefinition(ReportRDL)
        End If

    End Sub

    ''' <summary>
    ''' OrderedSubreportName must match the subreport name used in the loaded main definition for
    ''' LoadSubreportDefinition to pair them.
    ''' </summary>
    Protected Overrides Sub LoadSubReportDefinitionCore(ByVal OrderedSubreportName As String, ByVal SubreportRDL As IO.TextReader)
        If LocalReport IsNot Nothing Then
            LocalReport.LoadSubreportDefinition(OrderedSubreportName, SubreportRDL)
        End If
    End Sub

    ''' <summary>
    ''' Raised once per subreport instance being processed; the data is filled into e.DataSources by
    ''' AddSubreportDataSource.
    ''' </summary>
    Protected Overridable Sub SubreportProcessingEventHandler(ByVal sender As Object, ByVal e As Microsoft.Reporting.WinForms.SubreportProcessingEventArgs)
        AddSubreportDataSource(e)
    End Sub

    Public Property AllowDrillThough As Boolean = True

    Protected Overrides Sub RefreshReport()
        If Me.LocalReport IsNot Nothing Then 'no point doing anything if nothing has been initialised yet
            ' Handlers are removed before being added again so each refresh leaves at most one
            ' subscription. SubreportProcessing is attached only when the current loader holds
            ' subreport data.
            RemoveHandler LocalReport.SubreportProcessing, AddressOf SubreportProcessingEventHandler
            RemoveHandler m_ReportViewer.BookmarkNavigation, AddressOf BookmarkNavigationEventHandler

            If CurrentReportDataLoader.SubReportDataCollection.Count > 0 Then
                AddHandler LocalReport.SubreportProcessing, AddressOf SubreportProcessingEventHandler
            End If
            AddHandler m_ReportViewer.BookmarkNavigation, AddressOf BookmarkNavigationEventHandler

            If m_ReportViewer IsNot Nothing _
            AndAlso Not LocalReport.IsDrillthroughReport _
            AndAlso FENSALIXReportLibrary.IsReportViewerBeingUsedInUI(m_ReportViewer) Then 'need to check this first since otherwise displaymode gets reset to normal and refresh throws error - and it's probably also a good thing not to keep refreshing teh same report etc
                FENSALIXReportLibrary.SetDisplayMode(m_ReportViewer, Me.LoadInDashboard)
                m_ReportViewer.RefreshReport()
            End If
        End If

    End Sub

    ''' <summary>
    ''' Overwritten by each RenderReportCore call; it keeps the last render's result until the next
    ''' one.
    ''' </summary>
    Private m_blnHadErrorOrWarningWhileRenderingReportAsPDF As Boolean = False

    Public ReadOnly Property HadErrorOrWarningWhileRenderingReportAsPDF As Boolean
        Get
            Return m_blnHadErrorOrWarningWhileRenderingReportAsPDF
        End Get
    End Property

    ''' <summary>
    ''' The callback returns the same OutputStream for every stream the renderer requests, so all
    ''' output lands in the caller's stream, which the caller owns and disposes.
    ''' </summary>
    Protected Overrides Sub RenderReportCore(ByVal Format As RenderFormat, ByVal OutputStream As IO.Stream)

        Dim CallBack = Function(ByVal name As String,
                                ByVal fileNameExtension As String,
                                ByVal encoding As System.Text.Encoding,
                                ByVal mimeType As String,
                                ByVal willSeek As Boolean) As System.IO.Stream

                           Return OutputStream
                       End Function

        Dim warnings() As Warning = Nothing
        Try
            'we don't check for errors here since it will show a message that cancels the render, this was done above in the error handler 
            LocalReport.ExecuteReportInCurrentAppDomain(AppDomain.CurrentDomain.Evidence)
        Catch ex As Exception

        End Try
        ' The enum member name is passed as the format string, so each RenderFormat name must
        ' match a rendering extension the LocalReport accepts. Nothing for device info means
        ' renderer defaults.
        LocalReport.Render(Format.ToString(), Nothing, CallBack, warnings)

        ' True when any warning came back, whatever the format.
        m_blnHadErrorOrWarningWhileRenderingReportAsPDF = warnings.Length > 0
    End Sub

    ''' <summary>
    ''' Does nothing while the hosting form is disposing. Otherwise, unless IgnoreReportErrors is
    ''' set, it cancels rendering, resets the viewer and reseeds the stack as ResetReportViewerCore
    ''' does, then marks the error handled and reports it.
    ''' </summary>
    Protected Overridable Sub ReportErrorEventHandler(ByVal sender As Object, ByVal e As Microsoft.Reporting.WinForms.ReportErrorEventArgs)
        Dim Frm As Form = m_ReportViewer.FindForm

        If Frm IsNot Nothing AndAlso Frm.Disposing Then
            Exit Sub
        End If

        If Not IgnoreReportErrors Then
            ' reset reportviewer
            With m_ReportViewer
                ' A timeout of -1 waits without limit for the cancellation to finish.
                .CancelRendering(-1)
                .Reset()
                If Not .LocalReport Is Nothing Then
                    .LocalReport.EnableExternalImages = True
                    If Not .LocalReport.EnableHyperlinks Then
                        .LocalReport.EnableHyperlinks = True
                    End If
                End If
                LocalReportStack.Clear()
                LocalReportStack.Push(.LocalReport)
            End With

            'still show it to user, so at least they don't get just blank report
            If Not e.Handled Then
                e.Handled = True
                ' Only an exact NullReferenceException type is logged quietly; other errors are
                ' shown to the user, preferring the inner exception when there is one.
                If e.Exception.GetType Is GetType(NullReferenceException) Then
                    FENSALIXApplicationLoggingLibrary.WriteException(e.Exception, NameOf(ReportErrorEventHandler), Nothing)
                    FENSALIXCheck.DeveloperWarning("NullReferenceException happened as part of " & NameOf(ReportErrorEventHandler) & ", most likely OK and a result of refreshing report after manually setting DisplayMode to normal")
                ElseIf e.Exception.InnerException IsNot Nothing Then
                    FENSALIXMessagePresentation.ShowExceptionMessage(e.Exception.InnerException, m_ReportViewer.FindForm, m_ReportViewer)
                Else
                    FENSALIXMessagePresentation.ShowExceptionMessage(e.Exception, m_ReportViewer.FindForm, m_ReportViewer)
                End If
            End If
        End If

    End Sub

    ''' <summary>
    ''' Collects every line in ReportProcessingErrors into one message and throws; with no errors it
    ''' does nothing.
    ''' </summary>
    Protected Overridable Sub RenderingCompleteEventHandler(ByVal sender As Object, ByVal e As Microsoft.Reporting.WinForms.RenderingCompleteEventArgs)
        If ReportProcessingErrors.Count > 0 Then
            Dim ErrorString As New StringBuilder
            For Each ErrorLine As String In ReportProcessingErrors
                ErrorString.AppendLine(ErrorLine)
            Next
            Throw New FENSALIXTechnicalException("Errors occurred during processing the report: " & ErrorString.ToString)
        End If
    End Sub

    Protected Sub BookmarkNavigationEventHandler(ByVal sender As Object, ByVal e As Microsoft.Reporting.WinForms.BookmarkNavigationEventArgs)
        ' The panels are disabled once the bookmark has opened a drill-through report.
        ' BackToParentReport restores them once the top-level report is showing again.
        Dim ReportDisplayName As String
        Try
            ' Returns the display name of the drill-through report opened for this bookmark. On
            ' failure the message is shown and navigation is cancelled.
            ReportDisplayName = ProcessBookmarkNavigationForDrillThrough(e.BookmarkId)
        Catch ex As Exception
            FENSALIXMessagePresentation.ShowMessage(ex.Message, "Could Not Open Drill-Through Report", Nothing, Nothing)
            e.Cancel = True
            Exit Sub
        End Try

        ' Len of Nothing is 0, so an empty or Nothing name leaves the bookmark to the viewer's
        ' normal navigation. Otherwise the viewer's own jump is cancelled because the
        ' drill-through report replaces it.
        If Len(ReportDisplayName) > 0 Then
            If Me.ReportViewerScreen IsNot Nothing Then
                Me.ReportViewerScreen.DisableControlPanels()
            End If
            Me.m_ReportViewer.LocalReport.DisplayName = ReportDisplayName
            e.Cancel = True
        End If

    End Sub

    ''' <summary>
    ''' Base cleanup runs first. Then the sandbox domain is released, data sources cleared and every
    ''' handler unhooked. If disposing the created viewer throws, disposal is retried through
    ''' Invoke, which runs it on the control's owning thread; errors are ignored either way.
    ''' </summary>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        MyBase.Dispose(disposing)

        If LocalReport IsNot Nothing Then
            LocalReport.ReleaseSandboxAppDomain()
            Try
                LocalReport.DataSources.Clear()
            Catch ex As Exception
                ' Do Nothing
            End Try

            RemoveHandler LocalReport.SubreportProcessing, AddressOf SubreportProcessingEventHandler
        End If

        If Not m_ReportViewer Is Nothing Then
            RemoveHandler m_ReportViewer.ReportError, AddressOf ReportErrorEventHandler
            RemoveHandler m_ReportViewer.RenderingComplete, AddressOf RenderingCompleteEventHandler
            RemoveHandler m_ReportViewer.BookmarkNavigation, AddressOf BookmarkNavigationEventHandler
        End If

        If Not m_ReportViewerCreated Is Nothing Then
            Try
                m_ReportViewerCreated.Dispose()
            Catch ex As Exception
                ' Do Nothing
                Try
                    m_ReportViewerCreated.Invoke(New DisposeDelegate(AddressOf m_ReportViewerCreated.Dispose))
                Catch ex2 As Exception
                    ' Do nothing
                End Try
            End Try
        End If

    End Sub

    ''' <summary>
    ''' Lets the created viewer's Dispose be passed to Control.Invoke.
    ''' </summary>
    Public Delegate Sub DisposeDelegate()

    ''' <summary>
    ''' Parameters are keyed by Prompt with their first value, so every parameter needs at least one
    ''' value and two parameters with the same prompt make Dictionary.Add throw. Two views are
    ''' fetched for the same report path, list-based and non-list-based, and each is added under the
    ''' data set name CCCRDLLibrary gives for the same flag; a Nothing view is skipped.
    ''' </summary>
    Public Sub AddSubreportDataSource(ByVal e As Microsoft.Reporting.WinForms.SubreportProcessingEventArgs)
        Dim Params As New System.Collections.Generic.Dictionary(Of String, String)

        For Each ParamInfo As Microsoft.Reporting.WinForms.ReportParameterInfo In e.Parameters
            Params.Add(ParamInfo.Prompt, ParamInfo.Values(0))
        Next
        Dim dv As DataView = GetDataForSubReport(e.ReportPath, Params, True)
        Dim NonListBasedDataView As DataView = GetDataForSubReport(e.ReportPath, Params, False)

        If dv IsNot Nothing Then
            Dim dsource As New ReportDataSource(CCCRDLLibrary.GetDataSetName(True), dv)
            e.DataSources.Add(dsource)
        End If
        If NonListBasedDataView IsNot Nothing Then
            Dim dsource As New ReportDataSource(CCCRDLLibrary.GetDataSetName(False), NonListBasedDataView)
            e.DataSources.Add(dsource)
        End If
    End Sub

    ''' <summary>
    ''' Drops one drill-through level from both stacks, so it must be called only when such a level
    ''' exists; Stack.Pop throws on an empty stack. For example, with the top-level report plus one
    ''' drill-through, the loader stack goes from 2 to 1 and the panels are re-enabled.
    ''' </summary>
    Public Sub BackToParentReport()
        ReportDataLoaderStack.Pop()
        LocalReportStack.Pop()

        If ReportDataLoaderStack.Count = 1 AndAlso ReportViewerScreen IsNot Nothing Then
            ReportViewerScreen.ReEnableControlPanels()
        End If
    End Sub


End Class

Public MustInherit Class CCCbaseReportGridCommand
    Inherits CCCbaseGridCommand

    ''' <summary>
    ''' CObj returns the row as Object, which is converted to FENSALIX_ReportRow at runtime, so a
    ''' row of another type fails only when read.
    ''' </summary>
    Protected Overridable ReadOnly Property SelectedRow() As FENSALIX_ReportRow
        Get
            'no DirectCast below since create templates don't work 
            Return CObj(Me.Grid.SelectedRow)
        End Get
    End Property

    ''' <summary>
    ''' Enabled only if the base allows it, the command is visible, a grid exists with one or more
    ''' records selected and a selected row.
    ''' </summary>
    Public Overrides Function GetIsEnabled() As Boolean
        Dim Enabled = MyBase.GetIsEnabled()

        If Me.IsVisible Then
            Enabled = Enabled And Me.Grid IsNot Nothing _
                        AndAlso (Me.Grid.IsSingleRecordSelected OrElse Me.Grid.AreMultipleRecordsSelected) _
                        AndAlso Me.Grid.SelectedRow IsNot Nothing
        Else
            Enabled = False
        End If
        Return Enabled
    End Function

    ''' <summary>
    ''' Returns Nothing when no row is selected or when the row carries a printable item. Otherwise
    ''' the ReportID column must hold a Guid; when asked, document text is loaded for the first
    ''' report row.
    ''' </summary>
    Public Function GetSelectedReport(ByVal EnsureDocumentTextIsLoaded As Boolean) As FENSALIXReportDataSet
        If Me.Grid.SelectedRow Is Nothing Then
            Return Nothing
        ElseIf Not Me.Grid.SelectedRow.IsNull("PrintableItem") Then
            Return Nothing
        Else
            Dim Report As FENSALIXReportDataSet = FENSALIXMetaData.GetReport(CType(Me.Grid.SelectedRow("ReportID"), Guid))
            If EnsureDocumentTextIsLoaded Then
                Report.Report.EnsureDocumentTextIsLoaded(Report.Report.Item(0))
            End If
            Return Report
        End If
    End Function

    ''' <summary>
    ''' Hidden from the designer's property grid. It gives the row's printable item, and Nothing
    ''' when the PrintableItem column is null, which is when GetSelectedReport returns a report
    ''' instead.
    ''' </summary>
    <System.ComponentModel.Browsable(False)>
    Public ReadOnly Property SelectedPrintableItem() As ICCCPrintableItem
        Get
            If Me.Grid.SelectedRow Is Nothing Then
                Return Nothing
            ElseIf Not Me.Grid.SelectedRow.IsNull("PrintableItem") Then
                Return CType(Me.Grid.SelectedRow("PrintableItem"), ICCCPrintableItem)
            Else
                Return Nothing
            End If
        End Get
    End Property

End Class
