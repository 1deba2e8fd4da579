' Loads a report definition into a report viewer helper and renders the report to a stream.
' Initialise checks the report's source and format, stores the views and an optional helper, and
' fills in any missing default user views. LoadReport then validates, copies the criteria and
' data-source views, resets the helper and passes it the definition with a data loader.
' RenderReport writes the output and then disposes the helper given to Initialise. When no helper
' was given, each managed thread gets a shared helper from a static dictionary, created on demand
' and removed only by RemoveOldSharedReportViewers. Initialise must run before LoadReport or
' ValidateReport, because both read m_ReportViews.
Imports System.Threading
Public Class CCCRDLReportLoader
    Implements IDisposable

    Private m_ReportViews As FENSALIXReportUserViews
    Private m_DestinationPath As String
    ''' <summary>
    ''' Helper passed to Initialise. When it is Nothing, the per-thread shared helper is used
    ''' instead. Only this helper is disposed by DisposeReportViewer and Dispose.
    ''' </summary>
    Private WithEvents m_ReportViewerHelper As CCCbaseReportViewerHelper

    ''' <summary>
    ''' Nothing means no override. The value is passed to the collapsible-headings check and copied
    ''' onto the helper in LoadReport.
    ''' </summary>
    Private _UseCollapsibleHeadingsOverride As Nullable(Of Boolean) 'backing field
    Public Property UseCollapsibleHeadingsOverride As Nullable(Of Boolean)
        Get
            Return _UseCollapsibleHeadingsOverride
        End Get
        Set(ByVal value As Nullable(Of Boolean))
            _UseCollapsibleHeadingsOverride = value
        End Set
    End Property

    ''' <summary>
    ''' Read on each helper creation, so a change affects only helpers created afterwards; shared
    ''' helpers already cached keep their type.
    ''' </summary>
    Public Shared Property ReportViewHelperTypeName As String = "FENSALIXReportViewerHelperWinForms"

    ''' <summary>
    ''' One helper per ManagedThreadId. The dictionary is also the lock object guarding itself and
    ''' the timestamp below.
    ''' </summary>
    Private Shared m_SharedReportViewers As New Dictionary(Of Integer, CCCbaseReportViewerHelper)
    ''' <summary>
    ''' A single timestamp for all threads, so a lookup on any thread postpones cleanup for every
    ''' cached helper.
    ''' </summary>
    Private Shared m_SharedReportViewerLastAccessedDate As Date

    Public ReplacementSubReports() As FENSALIXReportDataSet

#Region "Create Report Viewer"
    Private Function CreateReportViewerHelper() As CCCbaseReportViewerHelper
        Return FENSALIXObjectFactory.CreateObject(Of CCCbaseReportViewerHelper)(ReportViewHelperTypeName, AssemblyType.Unspecified, Me)
    End Function

    Public ReadOnly Property ReportViewerHelper() As CCCbaseReportViewerHelper
        Get
            ' An explicitly supplied helper takes precedence over the shared one.
            If m_ReportViewerHelper IsNot Nothing Then
                Return m_ReportViewerHelper
            End If
            Return GetSharedReportViewerHelper()
        End Get

    End Property


    Protected Function GetSharedReportViewerHelper() As CCCbaseReportViewerHelper
        SyncLock m_SharedReportViewers
            Dim Helper As CCCbaseReportViewerHelper = Nothing
            ' TryGetValue leaves Helper as Nothing when this thread has no entry yet.
            m_SharedReportViewers.TryGetValue(System.Threading.Thread.CurrentThread.ManagedThreadId, Helper)
            If Helper Is Nothing Then
                Helper = CreateReportViewerHelper()
                m_SharedReportViewers(System.Threading.Thread.CurrentThread.ManagedThreadId) = Helper
            End If
            m_SharedReportViewerLastAccessedDate = FENSALIXDateTimeLibrary.Now
            Return Helper
        End SyncLock
    End Function

    Public Shared Sub RemoveOldSharedReportViewers()
        RemoveOldSharedReportViewers(False)
    End Sub

    Public Shared Sub RemoveOldSharedReportViewers(ForceRemove As Boolean)
        SyncLock m_SharedReportViewers
            ' Without ForceRemove, nothing happens until more than 15 minutes have passed since
            ' the last shared lookup. For example, a call 14 minutes after it returns early, while
            ' a call 16 minutes after it removes every thread's helper.
            If ForceRemove = False AndAlso FENSALIXDateTimeLibrary.Now.Subtract(m_SharedReportViewerLastAccessedDate) <= New TimeSpan(0, 15, 0) Then
                Return
            End If
            ' Values are copied into a list before Clear, so disposal iterates a snapshot, and the
            ' next lookup on any thread creates a fresh helper.
            Dim ViewersToRemove As New List(Of CCCbaseReportViewerHelper)(m_SharedReportViewers.Count)
            ViewersToRemove.AddRange(m_SharedReportViewers.Values)
            m_SharedReportViewers.Clear()
            For Each Viewer As CCCbaseReportViewerHelper In ViewersToRemove
                Viewer.Dispose()
            Next
        End SyncLock
    End Sub

#End Region


    Public Sub Initialise(ByVal ReportViews As FENSALIXReportUserViews, ByVal PreventDefaultViewsLoading As Boolean, ByVal ReportViewerHelper As CCCbaseReportViewerHelper)
        FENSALIXCheck.CheckNotNothing(ReportViews, "ReportViews")
        Dim Report As FENSALIX_ReportRow = ReportViews.Report.ReportRow
        FENSALIXCheck.CheckCondition(Report.ReportSourceID.Value = ReportSource.Container OrElse Report.ReportSourceID.Value = ReportSource.Standard, "Report should be of type 'Standard Report' or 'Container Report(subreports)'")
        ' GetValueOrDefault treats unset flags as False, so at least one of the paper, chart or
        ' grid flags must be set to True.
        FENSALIXCheck.CheckCondition(Report.IsPaper.GetValueOrDefault OrElse Report.IsChart.GetValueOrDefault OrElse Report.IsGrid.GetValueOrDefault, "Report should be either paper/chart format (or grid)")
        Report = Nothing
        m_ReportViews = ReportViews
        m_ReportViewerHelper = ReportViewerHelper
        EnsureReportViewsAreLoaded(PreventDefaultViewsLoading)
    End Sub

    Public Sub Initialise(ByVal ReportViews As FENSALIXReportUserViews, ByVal PreventDefaultViewsLoading As Boolean)
        Initialise(ReportViews, PreventDefaultViewsLoading, Nothing)
    End Sub

    Protected Overridable Sub EnsureReportViewsAreLoaded(ByVal blnIsOpenedFromContextPanelOrReportPreview As Boolean)

        FENSALIXCheck.CheckNotNothing(m_ReportViews, "m_ReportViews")
        FENSALIXCheck.CheckNotNothing(m_ReportViews.Report, "m_ReportViews.Report")
        ' Only missing views are created, so views supplied by the caller are kept as they are.
        If m_ReportViews.UserDataViewReport Is Nothing Then
            m_ReportViews.UserDataViewReport = m_ReportViews.Report.CreateDefaultUserViewForReport(False)
        End If
        If m_ReportViews.UserDataViewDataSource Is Nothing Then
            m_ReportViews.UserDataViewDataSource = m_ReportViews.Report.CreateDefaultUserViewForReportDataSource()
        End If
    End Sub


    Public Sub LoadReport(ByVal ReportDataLoader As CCCbaseReportDataLoader)
        LoadReport(ReportDataLoader, False, True)
    End Sub

    Public Overridable Sub LoadReport(ByVal ReportDataLoader As CCCbaseReportDataLoader, ByVal ShouldShowChartOrDashboardFormat As Boolean, ByVal ValidateReportBeforeRunning As Boolean)
        Dim SaveLoadInDashboard As Boolean

        Try
            ' The current LoadInDashboard value is saved so that the Finally block can restore it
            ' after a temporary dashboard load. Reading ReportViewerHelper here may create the
            ' shared helper.
            SaveLoadInDashboard = Me.ReportViewerHelper.LoadInDashboard

            If ShouldShowChartOrDashboardFormat = True Then
                Me.ReportViewerHelper.LoadInDashboard = True
            End If

        Catch ex As Exception
            Throw
        Finally
        End Try

        Try
            m_ReportViews.ReportIsSetToUseCollapsibleHeadings = CCCRDLLibrary.GetReportIsPaperWithHeadingsAndSetToUseCollapsibleHeadings(m_ReportViews.Report, Me.UseCollapsibleHeadingsOverride)
            Dim brl As FENSALIXBrokenRulesList = Nothing
            ' When validation is skipped, brl stays Nothing and the check below receives Nothing.
            If ValidateReportBeforeRunning Then
                'ValidateReport always returns a brokenRulesList
                brl = ValidateReport(True)
            End If
            If FENSALIXBrokenRulesList.GetRulesAreAllValidAllowWarnings(brl) Then
                Dim dstCurrentReport As FENSALIXReportDataSet = m_ReportViews.Report
                    ' The definition is loaded from copies of the stored views. Using disposes the
                    ' copies whether the load succeeds or throws.
                    Using dtvReportCriteriaView As FENSALIXDataViewDataSet = m_ReportViews.UserDataViewReport.Copy()
                        If m_ReportViews.UserDataViewReport IsNot Nothing Then

                            dtvReportCriteriaView.UpdateDataViewForReport(dstCurrentReport)
                            If dstCurrentReport IsNot Nothing Then
                                ' This check is repeated between the stages, so it runs again
                                ' after each one.
                                dstCurrentReport.CheckCancelCurrentReportOrMessage()
                            End If
                        End If
                        Using dtvReportDataSource As FENSALIXDataViewDataSet = m_ReportViews.UserDataViewDataSource.Copy()

                            If ReportDataLoader Is Nothing Then
                                ' A caller may pass Nothing; the overridable factory method then
                                ' supplies the loader.
                                ReportDataLoader = CreateReportDataLoader(dstCurrentReport)
                            End If


                            Dim ReportViewerHelper As CCCbaseReportViewerHelper = Me.ReportViewerHelper

                            'reset - closes the client viewer
                            ReportViewerHelper.ResetReportViewer(False)
                            If dstCurrentReport IsNot Nothing Then
                                dstCurrentReport.CheckCancelCurrentReportOrMessage()
                            End If
                            ReportViewerHelper.UseCollapsibleHeadingsOverride = Me.UseCollapsibleHeadingsOverride
                            ' The definition is loaded for all data regions, with the criteria and
                            ' data-source view copies.
                            ReportViewerHelper.LoadReportDefinition(dstCurrentReport, dtvReportCriteriaView, dtvReportDataSource, ReportDataLoader, RDLDataRegion.AllDataRegion)
                            If dstCurrentReport IsNot Nothing Then
                                dstCurrentReport.CheckCancelCurrentReportOrMessage()
                            End If
                            ' Return leaves both Using blocks, disposing the copies and still
                            ' running the Finally block. Reaching the Throw below therefore means
                            ' the rules check failed.
                            Return
                        End Using
                    End Using
            End If
            ' brl is attached to the exception so the caller can see which rules failed.
            Throw New FENSALIXDataValidationException("Unable to load report", brl, Nothing)
        Finally
            If ShouldShowChartOrDashboardFormat = True Then
                ' The flag is restored only when it was changed above.
                Me.ReportViewerHelper.LoadInDashboard = SaveLoadInDashboard
            End If
        End Try
    End Sub

    Public Sub DisposeReportViewer() 'closes the client viewer
        ' Only the helper given to Initialise is disposed here; shared per-thread helpers are left
        ' for RemoveOldSharedReportViewers. Setting the field to Nothing makes later
        ' ReportViewerHelper reads fall back to the shared helper.
        If m_ReportViewerHelper IsNot Nothing Then
            m_ReportViewerHelper.Dispose()
            m_ReportViewerHelper = Nothing
        End If
    End Sub

    'used by report previews and screen selection report viewing mechanisms
    Public Overridable Function CreateReportDataLoader(ByVal dstReport As FENSALIXReportDataSet) As CCCbaseReportDataLoader
        Return CCCbaseReportDataLoader.CreateReportLoader(dstReport, False)
    End Function

    Protected Overridable Function ValidateInfiniteLoopingSubReports() As FENSALIXBrokenRulesList
        Return CCCbaseReportViewerHelper.ValidateSubreportsForReport(m_ReportViews.Report)
    End Function

    Public Overridable Function ValidateReport(ByVal ShouldValidateDataViews As Boolean) As FENSALIXBrokenRulesList
        Dim brl As New FENSALIXBrokenRulesList()
        brl.AppendRules(m_ReportViews.Report.Validate(True))
        ' Rule results are appended so one list carries the report's rules and the subreport check
        ' together.
        brl.AppendRules(ValidateInfiniteLoopingSubReports)

        If m_ReportViews IsNot Nothing AndAlso m_ReportViews.Report IsNot Nothing Then m_ReportViews.Report.CheckCancelCurrentReportOrMessage()

        ' The data views are validated only when requested and only if each view is present.
        If ShouldValidateDataViews = True AndAlso m_ReportViews.UserDataViewReport IsNot Nothing Then
            brl.AppendRules(m_ReportViews.UserDataViewReport.Validate(True))
            If m_ReportViews IsNot Nothing AndAlso m_ReportViews.Report IsNot Nothing Then m_ReportViews.Report.CheckCancelCurrentReportOrMessage()

        End If

        If ShouldValidateDataViews = True AndAlso m_ReportViews.UserDataViewDataSource IsNot Nothing Then
            brl.AppendRules(m_ReportViews.UserDataViewDataSource.Validate(True))
            If m_ReportViews IsNot Nothing AndAlso m_ReportViews.Report IsNot Nothing Then m_ReportViews.Report.CheckCancelCurrentReportOrMessage()

        End If
        
        Return brl
    End Function

    Public Sub RenderReport(ByVal Format As RenderFormat, ByVal OutputStream As IO.Stream, ByVal CloseOutputStream As Boolean, ByVal ReportDataLoader As CCCbaseReportDataLoader)


        FENSALIXCheck.CheckNotNothing(OutputStream, "OutputStream")

        Dim rpHelper As CCCbaseReportViewerHelper = Me.ReportViewerHelper
        ' The loader is assigned before rendering so the helper has it during RenderReport.
        rpHelper.RefToCurrentReportDataLoader = ReportDataLoader
        Try
            rpHelper.RenderReport(Format, OutputStream)

            If m_ReportViews IsNot Nothing AndAlso m_ReportViews.Report IsNot Nothing Then m_ReportViews.Report.CheckCancelCurrentReportOrMessage()

            OutputStream.Flush()
        Finally
            ' The stream is disposed only when requested, and also when rendering throws.
            If CloseOutputStream = True Then
                OutputStream.Dispose()
            End If

            ' The owned helper is disposed after every render, so a later load or render on this
            ' instance uses the shared helper.
            DisposeReportViewer()
        End Try
    End Sub


#Region "IDisposable Support"
    Private disposedValue As Boolean = False    ' To detect redundant calls

#Region " IDisposable Support "
    Public Sub Dispose() Implements IDisposable.Dispose
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub
#End Region

    ' IDisposable
    Protected Overridable Sub Dispose(disposing As Boolean)
        ' A second call does nothing. The disposing argument is not consulted, and shared helpers
        ' are not touched here.
        If Not Me.disposedValue Then
            If m_ReportViewerHelper IsNot Nothing Then
                m_ReportViewerHelper.Dispose()
            End If
            m_ReportViewerHelper = Nothing
            m_ReportViews = Nothing
        End If
        Me.disposedValue = True
    End Sub

#End Region

End Class
