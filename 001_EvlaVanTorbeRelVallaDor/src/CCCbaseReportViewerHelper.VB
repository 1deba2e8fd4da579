Imports System.Data
Imports System.IO
Imports System.Text

''' <summary>
''' This class enables a Client EvlaVan Classic report to load and render itself.
''' To do this you must set certain values and then call Load report.
''' This is done in a the CCC_foundation library for Client (Classic) reports to get round problems
''' with having SOAP attributes in a webservice library.
''' </summary>
''' <remarks></remarks>
Public MustInherit Class CCCbaseReportViewerHelper
    Implements IDisposable

    ''' <summary>
    ''' Lets parent functionality know when the report has finished loading
    ''' </summary>
    ''' <remarks></remarks>
    Public Event ReportLoaded As EventHandler

    Protected Overridable Sub OnReportLoaded()
        RaiseEvent ReportLoaded(Me, New EventArgs())
    End Sub

    ''' <summary>
    ''' Can be set to override all settings of action CollapsibleHeadings at Group Level in all reports
    ''' </summary>
    Public Property UseCollapsibleHeadingsOverride As Boolean?

    ''' <summary>
    ''' If true then just load blank paper for dashboard.
    ''' </summary>
    Public Property LoadInDashboard As Boolean = False

    ''' <summary>
    ''' What % is the current Report Width of the sub/dashboard report.
    ''' </summary>
    Public Property DashboardScalarWidth As Decimal = 1


    '''' <summary>
    '''' Optional: If provided then can be used to override the scalar width in the RDL.
    '''' This is a % of the a3 paper width
    '''' </summary>
    Public Property ScaleRangeMaximumValueOverride As Decimal?

    '''' <summary>
    '''' Optional: If provided then can be used to override the scalar width in the RDL.
    '''' This is a % of the a3 paper width
    '''' </summary>
    Public Property ScaleRangeMinimumValueOverride As Decimal?

    ''' <summary>
    ''' If ReportControl has a value then we will want this report to be less wide or less high that it normally is.
    ''' It is measured as a % of it's normal size. e.g. 50%, the minimum size is 10%
    ''' So we multiply it's height (or width) by 0.5
    ''' However in the RDL if something can only be rendered as a whole number then it will override the specific values.
    ''' e.g. if four reports can fit into two rows of of A4 height then it will be rendered as 2 rows regardless of size.
    ''' Works out at about 50% (maybe 45% due to rounding).
    ''' </summary>
    Public Property TargetDashboardHeight As Decimal
        Get
            Return m_decTargetDashboardHeight
        End Get
        Set(value As Decimal)
            CCCCheck.CheckCondition(value >= 1 AndAlso value <= 100, "TargetDashboardHeight must be from 1-100 (inclusive)")
            m_decTargetDashboardHeight = value
        End Set
    End Property
    Dim m_decTargetDashboardHeight As Decimal = 9

    ''' <summary>
    ''' If ReportControl has a value then we will want this report to be less wide or less high that it normally is.
    ''' It is measured as a % of it's normal size. e.g. 50%, the minimum size is 10%
    ''' So we multiply it's height (or width) by 0.5
    ''' However in the RDL if something can only be rendered as a whole number then it will override the specific values.
    ''' e.g. if four reports can fit into two rows of of A4 width then it will be rendered as 2 X 2 (or 1 x 4) regardless of size.
    ''' Works out at about 50% (maybe 45% due to rounding).
    ''' </summary>
    Public Property TargetDashboardWidth As Decimal
        Get
            Return m_decTargetDashboardWidth
        End Get
        Set(value As Decimal)
            CCCCheck.CheckCondition(value >= 1 AndAlso value <= 100, "TargetDashboardWidth must be from 1-100 (inclusive)")
            m_decTargetDashboardWidth = value
        End Set
    End Property
    Dim m_decTargetDashboardWidth As Decimal = 9

    Protected Property ReplacementSubReports As CCCReportDataSet()

    Public Function FindReplacementSubReport(SubReportID As Guid) As CCCReportDataSet
        If ReplacementSubReports IsNot Nothing AndAlso ReplacementSubReports.Length > 0 Then
            For Each subreport In ReplacementSubReports
                If subreport.ReportRow.ReportID.Value = SubReportID Then
                    Return subreport
                End If
            Next
        End If
        Return Nothing
    End Function

    Public Overridable Property ReportDataLoaderStack As Stack(Of CCCbaseReportDataLoader)
        Get
            If m_ReportDataLoaderStack Is Nothing Then
                m_ReportDataLoaderStack = New Stack(Of CCCbaseReportDataLoader)
            End If
            Return m_ReportDataLoaderStack
        End Get
        Set(value As Stack(Of CCCbaseReportDataLoader))
            m_ReportDataLoaderStack = value
        End Set
    End Property
    Private m_ReportDataLoaderStack As Stack(Of CCCbaseReportDataLoader)

    Public Property RefToCurrentReportDataLoader As CCCbaseReportDataLoader

    Public ReadOnly Property CurrentReportDataLoader As CCCbaseReportDataLoader
        Get
            If RefToCurrentReportDataLoader IsNot Nothing Then
                Return RefToCurrentReportDataLoader

            ElseIf ReportDataLoaderStack.Count = 0 Then
                Return Nothing

            Else
                Return ReportDataLoaderStack.Peek()
            End If
        End Get
    End Property

    Public Property DrillthroughReport_DataSourceLink As CCC_DataSource_LinkRow
    Public Property DrillthroughParentReportDataset As CCCReportDataSet

    Public Property IgnoreReportErrors As Boolean

    Public Sub ResetReportViewer(ClearAll As Boolean)
        Try
            IgnoreReportErrors = True

            If ClearAll Then
                ReportDataLoaderStack.Clear()
            End If

            ReportProcessingErrors.Clear()

            ResetReportViewerCore()

        Catch ex As Exception
            Throw
        Finally
            IgnoreReportErrors = False
        End Try

    End Sub
    Protected MustOverride Sub ResetReportViewerCore()

    Private m_strCurrentSubreportProcessingException As String = ""
    Protected Sub LogSubreportBusinessException(SubreportDatasourceName As String, SubreportName As String, SpecificExceptionMessage As String)
        If String.Compare(m_strCurrentSubreportProcessingException, SpecificExceptionMessage, StringComparison.OrdinalIgnoreCase) <> 0 Then
            Dim str As New StringBuilder
            str.AppendLine(String.Format("Error loading '{0}' data source for the subreport '{1}'", SubreportDatasourceName, SubreportName))
            str.AppendLine(SpecificExceptionMessage)
            LogReportProcessingError(str.ToString)

            m_strCurrentSubreportProcessingException = SpecificExceptionMessage
        End If
    End Sub

    Protected Sub LogReportProcessingError(ErrorMessage As String)
        ReportProcessingErrors.Add(ErrorMessage)
        CCCApplicationLoggingLibrary.WriteException(New CCCBusinessException(ErrorMessage))
    End Sub

    Public Overridable ReadOnly Property ReportProcessingErrors As List(Of String)
        Get
            If m_ReportProcessingErrors Is Nothing Then
                m_ReportProcessingErrors = New List(Of String)
            End If
            Return m_ReportProcessingErrors
        End Get
    End Property
    Private m_ReportProcessingErrors As List(Of String)

    ''' <summary>
    ''' This initializes the report.
    ''' </summary>
    ''' <param name="Report"></param>
    ''' <param name="ReportDataLoader">Can be passed as nothing for reports with no data.</param>
    ''' <remarks></remarks>
    Public Sub LoadReportDefinition(Report As CCCReportDataSet, ReportDataLoader As CCCbaseReportDataLoader)
        LoadReportDefinition(Report, Nothing, Nothing, ReportDataLoader, RDLDataRegion.AllDataRegion, Nothing, Nothing)
    End Sub

    ''' <summary>
    ''' This initializes the report (Most usages should set 'ReportDataLoader' to nothing)
    ''' </summary>
    ''' <param name="Report"></param>
    ''' <param name="UserViewForReport"></param>
    ''' <param name="UserViewForReportDataSource"></param>
    ''' <param name="ReportDataLoader">Can be passed as nothing for reports with no data.</param>
    ''' <param name="DataRegion"></param>
    ''' <remarks></remarks>
    Public Sub LoadReportDefinition(Report As CCCReportDataSet, UserViewForReport As CCCDataViewDataSet, UserViewForReportDataSource As CCCDataViewDataSet, ReportDataLoader As CCCbaseReportDataLoader, DataRegion As RDLDataRegion)
        LoadReportDefinition(Report, UserViewForReport, UserViewForReportDataSource, ReportDataLoader, DataRegion, Nothing, Nothing)
    End Sub

    Protected Overridable Function GetAllOLEDBDataSourcesForReportToLoad(Report As CCCReportDataSet) As CCCDataSourceDataSet()
        ' Report Apps are enabled
        ' will be from State Based page image, a report can contain reports which contain reports and the same report can be used in different areas of report so recurse throught the sub reports should return us the distinct list

        CCCCheck.CheckNotNothing(Report, "Report")

        If CCCFeatures.AllowOLEDBDataSources Then

            ' got to get the OLEDB base datasources in the main report
            Dim dctOLEDBDataSources As New Dictionary(Of Guid, CCCDataSourceDataSet)

            ' this collection will get ALL the datasources that contribute to the report, including sub and sub sub reports
            Dim adsReportDataSources As CCCDataSourceDataSet() = Report.GetAllReportDataSources(Not LoadInDashboard, Me)

            For Each datasource In adsReportDataSources
                If datasource.IsOLEDB Then
                    If Not dctOLEDBDataSources.ContainsKey(datasource.DataSourceRow.DataSourceID) Then
                        dctOLEDBDataSources.Add(datasource.DataSourceRow.DataSourceID, datasource)
                    End If
                End If

                datasource.Dispose()
            Next

            ' we have got all the distinct OLEDB datasources for all the subreport have been aggregated because if it was the same OLEDB DB it's ID should be the same
            For Each rwReportColumn In Report.Columns
                Dim rwReportDataSourceColumn As CCC_DataSource_ColumnRow = Report.Columns.FindDataSourceColumnDefinition(rwReportColumn)

                ' this can return nothing anyway for example for column with an Expression
                If rwReportDataSourceColumn IsNot Nothing Then
                    Using datasource As CCCDataSourceDataSet = TryCast(rwReportDataSourceColumn.Table.DataSet, CCCDataSourceDataSet)
                        If datasource IsNot Nothing Then
                            If datasource.IsOLEDB Then
                                If Not dctOLEDBDataSources.ContainsKey(datasource.DataSourceRow.DataSourceID) Then
                                    dctOLEDBDataSources.Add(datasource.DataSourceRow.DataSourceID, datasource)
                                End If
                            End If
                        End If
                    End Using
                End If

                ' look up columns can be OLEDB
                Using datasource As CCCDataSourceDataSet = rwReportColumn.FindLookupDataSource()
                    If datasource IsNot Nothing Then
                        If datasource.IsOLEDB Then
                            If Not dctOLEDBDataSources.ContainsKey(datasource.DataSourceRow.DataSourceID) Then
                                dctOLEDBDataSources.Add(datasource.DataSourceRow.DataSourceID, datasource)
                            End If
                        End If
                    End If
                End Using
            Next

            Return dctOLEDBDataSources.Values.ToArray
        Else
            Return {}
        End If
    End Function

    ' this is here temporarily until we read it from CCC_ReportData
    Protected Overridable Sub EnsureAllOLEDBDataIsLoaded(Report As CCCReportDataSet)
        ' Report Apps are enabled

        CCCCheck.CheckNotNothing(Report, "Report")

        If CCCFeatures.AllowOLEDBDataSources Then
            Dim aryOLEDBDataSources As CCCDataSourceDataSet() = GetAllOLEDBDataSourcesForReportToLoad(Report)
            For Each datasource In aryOLEDBDataSources
                datasource.TransferOLEDBDataToDatabaseIfNecessary(False)
            Next
        End If
    End Sub

    ''' <summary>
    ''' Replaced by LoadReportDefinition(CCCReportDataSet, CCCDataViewDataSet, CCCDataViewDataSet, CCCbaseReportDataLoader, RDLDataRegion)
    ''' </summary>
    ''' <param name="Report"></param>
    ''' <param name="UserViewForReport"></param>
    ''' <param name="UserViewForReportDataSource"></param>
    ''' <param name="ReportDataLoader"></param>
    ''' <param name="DataRegion"></param>
    ''' <param name="uidDrillthroughReport_DataSourceLinkID"></param>
    ''' <remarks></remarks>
    Public Overridable Sub LoadReportDefinition(Report As CCCReportDataSet, UserViewForReport As CCCDataViewDataSet, UserViewForReportDataSource As CCCDataViewDataSet, ReportDataLoader As CCCbaseReportDataLoader, DataRegion As RDLDataRegion, uidDrillthroughReport_DataSourceLink As CCC_DataSource_LinkRow, dstDrillThroughReportParentDataset As CCCReportDataSet)

        Dim sw As Stopwatch = Stopwatch.StartNew()

        m_blnHasResetSubreportCounterForCustomLayout = False

        EnsureHasReportViewer()

        ' if this is an App then ensure the OLEDB data is transfered to the database if this is not already done
        EnsureAllOLEDBDataIsLoaded(Report)

        ReportProcessingErrors.Clear()

        DrillthroughReport_DataSourceLink = uidDrillthroughReport_DataSourceLink
        DrillthroughParentReportDataset = dstDrillThroughReportParentDataset

        Dim AddedNewLoader As Boolean = False

        If ReportDataLoaderStack.Count = 0 OrElse Not ReportDataLoaderStack.Peek.Equals(ReportDataLoader) Then
            ReportDataLoaderStack.Push(ReportDataLoader)
            AddedNewLoader = True

        Else
            Dim currentReportDataLoader As CCCbaseReportDataLoader = ReportDataLoaderStack.Peek()

            If currentReportDataLoader.DataTableToReturnMainOrPaper Is Nothing OrElse ReportDataLoader.DataTableToReturnMainOrPaper Is Nothing OrElse currentReportDataLoader.DataTableToReturnMainOrPaper.Equals(ReportDataLoader.DataTableToReturnMainOrPaper) Then
                ReportDataLoader = ReportDataLoaderStack.Peek()

            Else
                ReportDataLoaderStack.Clear()
                ReportDataLoaderStack.Push(ReportDataLoader)
                AddedNewLoader = True
            End If
        End If

        Try

            ' so we can add them to the datasource now.
            If Report.AllocatedSubReports.Count > 0 AndAlso Not LoadInDashboard Then
                If ReportDataLoader IsNot Nothing Then
                    If Not ReportDataLoader.SubReportDataCollectionShouldLeave Then
                        ReportDataLoader.SubReportDataCollection.Clear()
                        If ReplacementSubReports IsNot Nothing Then
                            ReportDataLoader.ReplacementSubReports.AddRange(ReplacementSubReports)
                        End If

                        ReportDataLoader.GenerateSubreportDataCollectionForReport(Report, UserViewForReport, UserViewForReportDataSource, Nothing, Nothing)
                    End If

                    ReportDataLoader.ReplacementSubReports = Nothing

                End If
            Else
                ' HACK!!! to get drillthrough to chart reports working again - is this the fix required?
                ' normally the group column columns are added when subreport data loaded but if we are not loading data then they need to be addeded here
                EnsureColumnsAreAddedForReportsDrilledThroughFromChartParentReports(Report, UserViewForReport)
            End If

            Report?.CheckCancelCurrentReportOrMessage()

            ReportDataLoader.SubReportDataCollection.SubreportCounter = 0

            Dim ReportPath As String = "New Report"
            If Len(Report.ReportRow.ReportName) > 0 Then
                ReportPath = Report.ReportRow.ReportName
            End If

            If UserViewForReport Is Nothing Then
                UserViewForReport = Report.CreateDefaultUserViewForReport()
            End If
            If UserViewForReportDataSource Is Nothing Then
                UserViewForReportDataSource = Report.CreateDefaultUserViewForReportDataSource()
            End If

            Dim rdl As CCCRDLGenerator = CCCObjectFactory.CreateObject(Of CCCRDLGenerator)(Me)
            rdl.UseCollapsibleHeadingsOverride = UseCollapsibleHeadingsOverride
            rdl.LoadInDashboard = LoadInDashboard
            rdl.DashboardScalarWidth = DashboardScalarWidth
            rdl.ScaleRangeMaximumValueOverride = ScaleRangeMaximumValueOverride
            rdl.ScaleRangeMinimumValueOverride = ScaleRangeMinimumValueOverride
            rdl.TargetDashboardHeight = Me.TargetDashboardHeight
            rdl.TargetDashboardWidth = Me.TargetDashboardWidth

            If CCCRDLLibrary.GetReportIsPaperWithHeadingsAndSetToUseCollapsibleHeadings(Report, UseCollapsibleHeadingsOverride) Then
                rdl.Initialise(Report, CCCRDLLibrary.ModifyReportDataViewSoAllHeadingTotalsAreVisible(Report, UserViewForReport), UserViewForReportDataSource, DataRegion)

            Else
                rdl.Initialise(Report, UserViewForReport, UserViewForReportDataSource, DataRegion)
            End If

            If DrillthroughParentReportDataset IsNot Nothing Then
                rdl.InitialiseDrillThroughReportDataSourceLink(DrillthroughReport_DataSourceLink, DrillthroughParentReportDataset)
            End If

            Report?.CheckCancelCurrentReportOrMessage()

            If Report.ReportRow.IncludesSubreport.Value AndAlso Report.AllocatedSubReports.Count > 0 AndAlso Not LoadInDashboard Then

                ' ask the rdl generator to add the sub report control template to get the size/scale so we can show it correctly.

                Dim datasourceWidth As Single = rdl.GetReportWidth

                ' then
                For Each rwAllocatedSubReport In Report.AllocatedSubReports.SelectOrdered(CCC_Report_AllocatedSubReportDataTable.SubReportFilterType.SubReport)
                    ReportDataLoader.SubReportDataCollection.SubreportCounter += 1

                    If Not rwAllocatedSubReport.IsDrillthroughReport.GetValueOrDefault Then

                        Dim SubReportDefinition As CCCReportDataSet = FindReplacementSubReport(rwAllocatedSubReport.SubReportID.Value)
                        If SubReportDefinition Is Nothing Then SubReportDefinition = rwAllocatedSubReport.Report

                        If SubReportDefinition IsNot Nothing Then
                            ' now load the report as the subreport
                            ' [what about the data source?]

                            LoadSubreportDefinition(Report, SubReportDefinition, rwAllocatedSubReport, datasourceWidth, ReportDataLoader, True)

                        Else
                            Throw New CCCBusinessException(String.Format("Subreport '{0}' not found", rwAllocatedSubReport.ReportName))
                        End If
                    End If
                Next
            End If

            ClearDataSources()

            Dim HasData As Boolean = AddReportDataSource(Report, UserViewForReport, UserViewForReportDataSource, ReportDataLoader, DataRegion, rdl)

            ' we owe a flag to the RDL, so we know if we have data even if the data is removed below. Since the RDL is disposed in the code calling this method
            rdl.ReportHasData = HasData

            Using rdlStream As StreamReader = rdl.GetRDLAsStreamReader()
                Report?.CheckCancelCurrentReportOrMessage()
                LoadReportDefinitionCore(rdlStream, ReportPath)
            End Using

            m_strCurrentSubreportProcessingException = ""

            RefreshReport()

            OnReportLoaded()

            Report?.CheckCancelCurrentReportOrMessage()

        Catch
            If AddedNewLoader Then ReportDataLoaderStack.Pop()
            Throw
        End Try

        CCC_Web_ReportTraceDataTable.LogWebReportTrace(Report, "1.2.1 Load Report Definition", sw)
    End Sub

    Protected MustOverride Sub LoadReportDefinitionCore(ReportDefinitionStream As StreamReader, DisplayName As String)
    Protected m_blnHasResetSubreportCounterForCustomLayout As Boolean = False

    Public Overridable Sub LoadReportDefinitionOnly(Report As CCCReportDataSet, UserViewForReport As CCCDataViewDataSet, UserViewForReportDataSource As CCCDataViewDataSet, ReportDataLoader As CCCbaseReportDataLoader, DataRegion As RDLDataRegion)

        If ReportDataLoaderStack.Count = 0 OrElse ReportDataLoaderStack.Peek IsNot ReportDataLoader Then
            ReportDataLoaderStack.Push(ReportDataLoader)
        End If

        If Report.AllocatedSubReports.Count > 0 Then
            If ReportDataLoader IsNot Nothing Then
                ReportDataLoader.SubReportDataCollection.Clear()
            End If
            If ReplacementSubReports IsNot Nothing Then
                ReportDataLoader.ReplacementSubReports.AddRange(ReplacementSubReports)
            End If

            ReportDataLoader.GenerateSubreportDataCollectionForReport(Report, UserViewForReport, UserViewForReportDataSource, Nothing, Nothing)

            ReportDataLoader.ReplacementSubReports = Nothing
        Else
            EnsureColumnsAreAddedForReportsDrilledThroughFromChartParentReports(Report, UserViewForReport)
        End If

        ReportDataLoader.SubReportDataCollection.SubreportCounter = 0

        If UserViewForReport Is Nothing Then
            UserViewForReport = Report.CreateDefaultUserViewForReport()
        End If
        If UserViewForReportDataSource Is Nothing Then
            UserViewForReportDataSource = Report.CreateDefaultUserViewForReportDataSource()
        End If

        If Report.ReportRow.IncludesSubreport.Value AndAlso Report.AllocatedSubReports.Count > 0 Then
            For Each rwAllocatedSubReport In Report.AllocatedSubReports.SelectOrdered(CCC_Report_AllocatedSubReportDataTable.SubReportFilterType.SubReport)
                ReportDataLoader.SubReportDataCollection.SubreportCounter += 1

                If Not rwAllocatedSubReport.IsDrillthroughReport.GetValueOrDefault Then

                    Dim SubReportDefinition As CCCReportDataSet = FindReplacementSubReport(rwAllocatedSubReport.SubReportID.Value)
                    If SubReportDefinition Is Nothing Then SubReportDefinition = rwAllocatedSubReport.Report

                    If SubReportDefinition IsNot Nothing Then
                        LoadSubreportDefinitionOnly(SubReportDefinition, rwAllocatedSubReport)
                    Else
                        Throw New CCCBusinessException(String.Format("Subreport '{0}' not found", rwAllocatedSubReport.ReportName))
                    End If
                End If
            Next
        End If
    End Sub

    Protected Overridable Sub LoadSubreportDefinition(MainReport As CCCReportDataSet,
                                                      subReport As CCCReportDataSet,
                                                      row As CCC_Report_AllocatedSubReportRow,
                                                      ByVal ParentReportWidth As Single,
                                                      ReportDataLoaderForSubreportCounter As CCCbaseReportDataLoader,
                                                      IsTopLevel As Boolean)

        Dim SubreportWidth As Single = ParentReportWidth ' this is the parent width

        Dim SubTableIndent As Decimal = row.GetIndent * 38.71D

        Dim ReportDataLoader As CCCbaseReportDataLoader = ReportDataLoaderForSubreportCounter

        If IsTopLevel Then ReportDataLoader.SubReportDataCollection.SubreportCounter = ReportDataLoaderForSubreportCounter.SubReportDataCollection.SubreportCounter

        If SubTableIndent > 0 Then SubreportWidth -= SubTableIndent

        Using clonedSubreport As CCCReportDataSet = subReport.Copy
            ReportDataLoader.EnsureColumnsAreAddedToReport(clonedSubreport, Nothing)

            Dim rdl As CCCRDLGenerator = CCCObjectFactory.CreateObject(Of CCCRDLGenerator)(Me)
            rdl.UseCollapsibleHeadingsOverride = UseCollapsibleHeadingsOverride
            rdl.LoadInDashboard = LoadInDashboard
            rdl.ScaleRangeMaximumValueOverride = ScaleRangeMaximumValueOverride
            rdl.ScaleRangeMinimumValueOverride = ScaleRangeMinimumValueOverride
            rdl.TargetDashboardHeight = Me.TargetDashboardHeight
            rdl.TargetDashboardWidth = Me.TargetDashboardWidth
            rdl.Initialise(clonedSubreport, Nothing, Nothing, RDLDataRegion.TableOnly, row, SubreportWidth, row.IncludeLastPageNotes.GetValueOrDefault(), ReportDataLoader.SubReportDataCollection.SubreportCounter)

            Using rdlStream As StreamReader = rdl.GetRDLAsStreamReader()
                If Len(MainReport.ReportRow.PaperLayoutCustom) > 0 AndAlso Not m_blnHasResetSubreportCounterForCustomLayout Then
                    ReportDataLoader.SubReportDataCollection.SubreportCounter = 1
                    m_blnHasResetSubreportCounterForCustomLayout = True
                End If

                LoadSubReportDefinitionCore(row.ReportName & ReportDataLoader.SubReportDataCollection.SubreportCounter.ToString, rdlStream)
            End Using

            For Each rwChildSubReport As CCC_Report_AllocatedSubReportRow In clonedSubreport.AllocatedSubReports.SelectOrdered(CCC_Report_AllocatedSubReportDataTable.SubReportFilterType.SubReport)
                Dim childSubreport As CCCReportDataSet = rwChildSubReport.Report

                If childSubreport IsNot Nothing Then
                    ' now load the report as the subreport
                    ' [what about the data source?]
                    ReportDataLoader.SubReportDataCollection.SubreportCounter += 1
                    LoadSubreportDefinition(subReport, childSubreport, rwChildSubReport, SubreportWidth, ReportDataLoader, False)
                Else
                    Throw New CCCBusinessException(String.Format("Subreport '{0}' not found", rwChildSubReport.ReportName))
                End If
            Next
        End Using
    End Sub

    Protected Overridable Sub LoadSubreportDefinitionOnly(subReport As CCCReportDataSet, row As CCC_Report_AllocatedSubReportRow)
        Dim ReportDataLoader As CCCbaseReportDataLoader = Me.CurrentReportDataLoader
        Using clonedSubreport As CCCReportDataSet = subReport.Copy
            ReportDataLoader.EnsureColumnsAreAddedToReport(clonedSubreport, Nothing)

            For Each rwChildSubReport As CCC_Report_AllocatedSubReportRow In clonedSubreport.AllocatedSubReports.SelectOrdered(CCC_Report_AllocatedSubReportDataTable.SubReportFilterType.SubReport)
                Dim childSubreport As CCCReportDataSet = rwChildSubReport.Report

                If childSubreport IsNot Nothing Then
                    ' now load the report as the subreport
                    ' [what about the data source?]
                    ReportDataLoader.SubReportDataCollection.SubreportCounter += 1
                    LoadSubreportDefinitionOnly(childSubreport, rwChildSubReport)
                Else
                    Throw New CCCBusinessException(String.Format("Subreport '{0}' not found", rwChildSubReport.ReportName))
                End If
            Next
        End Using
    End Sub

    ' HACK!!!! this is to get the drill through reports for chart reports working again.
    Protected Overridable Sub EnsureColumnsAreAddedForReportsDrilledThroughFromChartParentReports(Report As CCCReportDataSet, UserViewForReport As CCCDataViewDataSet)

        If DrillthroughParentReportDataset IsNot Nothing AndAlso DrillthroughReport_DataSourceLink IsNot Nothing Then
            If DrillthroughReport_DataSourceLink.DataSourceLinkID.GetValueOrDefault = CCCDataViewDataSet.uidDEFAULTSYSTEM Then
                If DrillthroughParentReportDataset.ReportRow.IsChart.GetValueOrDefault Then
                    ' only drillthrough reportts that has a default datasource link.

                    ' go through all columns that aggregate on the parent report and add the data source column we can then filter in on them upon drillthrough.
                    Dim lstAvailableColumns As New List(Of ICCCAvailableColumn)

                    Using datasource As CCCDataSourceDataSet = Report.GetDataSourceDefinition
                        For Each parentRDCcChartColumn As CCC_Report_ColumnRow In DrillthroughParentReportDataset.Columns.Rows
                            If parentRDCcChartColumn.ChartAggregationTypeID.HasValue Then
                                If parentRDCcChartColumn.ChartAggregationTypeID.Value = CCCEnums.ChartAggregationTypes.GroupColumn Then
                                    ' get all the datasource columns it was derived from (should only be one), what about calculated columns? mayb eneed to loop through tree 
                                    Dim dscColumn As CCC_DataSource_ColumnRow = datasource.Columns.FindByDataSourceColumnName(parentRDCcChartColumn.ColumnExpressionText)

                                    If dscColumn IsNot Nothing Then
                                        Dim rptColumn As CCC_Report_ColumnRow = Report.Columns.EnsureColumnIsAdded(dscColumn)
                                        lstAvailableColumns.Add(rptColumn)
                                    End If
                                End If
                            End If
                        Next

                        If UserViewForReport IsNot Nothing AndAlso lstAvailableColumns.Count > 0 Then
                            UserViewForReport.UpdateDataViewForReport(Report)
                            UserViewForReport.Columns.EnsureColumnsAreSelected(False, False, lstAvailableColumns.ToArray())
                        End If
                    End Using
                End If
            End If
        End If
    End Sub

    Protected MustOverride Sub LoadSubReportDefinitionCore(OrderedSubreportName As String, SubreportRDL As TextReader)

    Protected MustOverride Sub RefreshReport()

    Public Sub RenderReport(Format As RenderFormat, OutputStream As Stream)
        ReportProcessingErrors.Clear()

        EnsureHasReportViewer()

        RenderReportCore(Format, OutputStream)

        If ReportProcessingErrors.Count > 0 Then
            Dim str As New StringBuilder
            For Each error1 As String In ReportProcessingErrors
                str.AppendLine(error1)
            Next

            Throw New CCCTechnicalException("Errors occurred during processing the report: " & str.ToString)

        End If
    End Sub
    Protected MustOverride Sub RenderReportCore(Format As RenderFormat, OutputStream As Stream)

    ''' <summary>
    ''' Works the Parent report (that this LocalReport is being displayed in) loads the Child report
    ''' and returns the Child Report's name.
    ''' </summary>
    ''' <param name="BookmarkId"></param>
    ''' <returns></returns>
    Protected Function ProcessBookmarkNavigationForDrillThrough(BookmarkId As String) As String

        ' check BookmarkId for the report link
        ' gets the name of the report being drilled down into
        ' get the report data for the report being used to drill down into

        'http://report?DrillThrough=1&RowNo=2&ReportName=Service%20Event
        'http://report?DrillThrough=1&RowNo=5&ReportName=Service%20Event

        If BookmarkId.StartsWith("http://report") Then
            Dim bookmarkUri As New Uri(BookmarkId)
            Dim kvps() As String = bookmarkUri.Query.Split("&"c)

            Dim dic As New Dictionary(Of String, String)

            For Each kvp As String In kvps
                Dim kvps2() As String = kvp.Split("="c)
                If kvps2.Length = 2 Then
                    Dim key As String = kvps2(0)
                    If key.StartsWith("?") Then key = key.Substring(1)

                    key = Uri.UnescapeDataString(key)
                    Dim value As String = Uri.UnescapeDataString(kvps2(1))
                    dic.Add(key, value)
                End If
            Next

            Dim strReportName As String = dic("ReportName")

            Dim dtlCurrentDataLoader As CCCbaseReportDataLoader = Me.CurrentReportDataLoader

            Dim rdiReportDataItem As CCCReportDataItem = dtlCurrentDataLoader.SubReportDataCollection.GetReportDataItem(strReportName)

            If rdiReportDataItem IsNot Nothing Then
                Dim dstReport As CCCReportDataSet = rdiReportDataItem.SubReportDefinition

                Try
                    Using trn As CCCTransactionScope = rdiReportDataItem.MainReportDefinition.CreateTransactionScope()

                        Dim blnPermittedToViewReport As Boolean = trn.DBInfo Is CCCDatabaseConnectInfo.MainSystemDatabaseDBInfo

                        If blnPermittedToViewReport Then
                            Dim dstDataSource As CCCDataSourceDataSet = rdiReportDataItem.MainReportDefinition.DataSourceDefinition

                            ' check permissions of the Drillthrough report (need to handle different databases)
                            If dstDataSource IsNot Nothing Then
                                Dim dbNewDataSource As CCCDatabaseConnectInfo = CCCDatabaseConnectInfoList.FindDatabaseConnectInfo(dstDataSource.DataSourceRow, False)
                                blnPermittedToViewReport = dbNewDataSource Is Nothing OrElse dbNewDataSource Is CCCDatabaseConnectInfo.MainSystemDatabaseDBInfo

                            End If
                        End If

                        Dim blnPermissionsOK As Boolean = True

                        If blnPermittedToViewReport Then
                            blnPermissionsOK = CCCPermissionsLibrary.DoesUserHavePermission(dstReport.GetCurrentUserName, _
                                                                                            "AllowEditAllReportsAndMessages", _
                                                                                            "Allow", _
                                                                                            "Action", _
                                                                                            True, _
                                                                                            dstReport.UserProps) OrElse _
                                CCCPermissionsLibrary.DoesUserHavePermission(dstReport.GetCurrentUserName, _
                                                                             dstReport.ReportRow.ReportName, _
                                                                             "Open", _
                                                                             PermissionObjectType.Report, _
                                                                             True, _
                                                                             dstReport.UserProps) OrElse _
                                CCCPermissionsLibrary.DoesUserHavePermission(dstReport.GetCurrentUserName, _
                                                                             dstReport.ReportRow.ReportName, _
                                                                             "Edit", _
                                                                             PermissionObjectType.Report, _
                                                                             True, _
                                                                             dstReport.UserProps)
                        End If

                        If blnPermissionsOK Then

                            Dim dstViewForReport As CCCDataViewDataSet = rdiReportDataItem.UserViewForReport
                            Dim dstViewForReportDataSource As CCCDataViewDataSet = rdiReportDataItem.UserViewForReportDataSource

                            ''do sub summary link columns filters

                            Dim ReportColumnNames As String = Nothing
                            dic.TryGetValue("ReportColumnNames", ReportColumnNames)

                            If Len(ReportColumnNames) > 0 Then
                                ' filter those links in table for dstChildReport / dstViewForReport and ensure checked as visible in dstViewForReportDataSource

                                Dim aryReportColumnNames() As String = ReportColumnNames.Split(","c)

                                For Each ColumnName As String In aryReportColumnNames
                                    Dim strColumnCaption As String = ColumnName.Trim()

                                    Dim strColumnValue As String = dic(strColumnCaption)

                                    Dim ParentReportColumn As CCC_Report_ColumnRow = rdiReportDataItem.SubReportDefinition.Columns.FindByCaption(strColumnCaption)
                                    If ParentReportColumn IsNot Nothing Then
                                        Dim ParentColumnIndex = (From rwCol As CCC_Report_ColumnRow In rdiReportDataItem.MainReportDefinition.Columns
                                                                 Where rwCol.Caption.Equals(strColumnCaption, StringComparison.OrdinalIgnoreCase)).Count

                                        ' review: need to check if ReportColumnExpressionText is used instead of ReportColumnExpressionTextChart
                                        If Not CCCBlankLibrary.IsBlank(ParentReportColumn.GetReportColumnExpressionText) OrElse Not CCCBlankLibrary.IsBlank(ParentReportColumn.GetReportColumnExpressionTextChart) Then
                                            If ParentColumnIndex > 0 Then
                                                If (From rwCol As CCC_Report_ColumnRow In rdiReportDataItem.SubReportDefinition.Columns
                                                    Where rwCol.Caption = (strColumnCaption & "_ReportColumnExpressionText_" & ParentColumnIndex)).Count > 0 Then
                                                    strColumnCaption &= "_ReportColumnExpressionText_" & ParentColumnIndex
                                                Else
                                                    strColumnCaption &= "_ReportColumnExpressionText"
                                                End If
                                            Else
                                                strColumnCaption &= "_ReportColumnExpressionText"
                                            End If

                                        Else

                                            If ParentColumnIndex > 0 AndAlso (From rwCol As CCC_Report_ColumnRow In rdiReportDataItem.SubReportDefinition.Columns
                                                Where rwCol.Caption = (strColumnCaption & ParentColumnIndex)).Count > 0 Then
                                                strColumnCaption &= ParentColumnIndex
                                            End If
                                        End If

                                        Dim ilkColumn As CCC_Report_ColumnRow = CCCbaseRDL.GetColumnForLinkToAggregatedData(ParentReportColumn, rdiReportDataItem.SubReportDefinition)
                                        If ilkColumn IsNot Nothing Then
                                            dstViewForReport.Filters.SetColumnFilter(ilkColumn.Caption, Nothing, strColumnValue, FilterOperator.OperatorEquals)
                                        End If

                                    End If

                                Next
                            End If

                            ''do sub summary link columns filters



                            Dim rptLoadReport As CCCbaseReportDataLoader = CCCbaseReportDataLoader.CreateReportLoader(dstReport, False)

                            LoadReportDefinition(dstReport, dstViewForReport, dstViewForReportDataSource, rptLoadReport, RDLDataRegion.AllDataRegion, rdiReportDataItem.Link, rdiReportDataItem.MainReportDefinition)
                        Else
                            Throw New CCCBusinessException(String.Format("You do not have permission to view the drill-through report '{0}'", dstReport.ReportRow.ReportName))
                        End If

                        trn.Complete()
                    End Using

                Catch bex As CCCBusinessException
                    LogSubreportBusinessException(rdiReportDataItem.SubReportDefinition.Report(0).DataSourceName, strReportName, bex.Message)

                    If bex.Message.Contains("permission to view the drill-through report") Then
                        Throw
                    End If


                Catch ex As Exception
                    LogSubreportBusinessException(rdiReportDataItem.SubReportDefinition.Report(0).DataSourceName, strReportName, ex.Message)
                End Try

                Return dstReport.Report(0).ReportName
            End If

        End If

        Return Nothing
    End Function


    Public Shared Function ValidateChartLinkedReportsForReport(MainReport As CCCReportDataSet, ReportIDToAdd As Guid, DBInfo As CCCDatabaseConnectInfo) As CCCBrokenRulesList

        If MainReport.ReportRow.ReportID.GetValueOrDefault = ReportIDToAdd Then
            Dim ChildReportWillLoadInATwoHourLoop As New CCCBrokenRulesList
            Dim strThisReportCannotContainItself As String = String.Format("The report '{0}' cannot contain itself as a subreport.", MainReport.ReportRow.ReportName)

            ChildReportWillLoadInATwoHourLoop.Add(strThisReportCannotContainItself, EnforcementLevel.StrictEnforcement)

            Return ChildReportWillLoadInATwoHourLoop
        End If

        Dim ReportToAdd As CCCReportDataSet = CCCMetaData.FindReport(ReportIDToAdd, DBInfo, Nothing)

        If ReportToAdd Is Nothing Then
            Dim Rules As New CCCBrokenRulesList
            Rules.Add(String.Format("Could not find allocated sub report '{0}'", ReportIDToAdd.ToString), EnforcementLevel.StrictEnforcement)
            Return Rules
        End If


        Using trn As CCCTransactionScope = MainReport.CreateTransactionScope
            Return ValidateChartLinkedReportsForReport(MainReport, ReportToAdd, ReportToAdd.ReportRow.ReportName, Nothing, Nothing)

        End Using

    End Function

    Private Shared Function ValidateChartLinkedReportsForReport(MainReport As CCCReportDataSet, ReportToAdd As CCCReportDataSet, AllocatedSubReportName As String, Collection As ReportCollection, Rules As CCCBrokenRulesList) As CCCBrokenRulesList

        ' validate not bothering about page break adding to the report.

        If Rules Is Nothing Then
            Rules = New CCCBrokenRulesList
        End If
        If Collection Is Nothing Then
            Collection = New ReportCollection
        End If


        Dim collectionCopy As New ReportCollection
        collectionCopy.AddRange(Collection)

        If MainReport.ReportRow.ReportID.GetValueOrDefault = ReportToAdd.ReportRow.ReportID.GetValueOrDefault Then
            ' can never add yourself as a subreport
            Rules.Add(String.Format("The allocated subreport '{0}' contains a subreport '{1}' which would result in an infinite loop.", AllocatedSubReportName, MainReport.ReportRow.ReportName), EnforcementLevel.StrictEnforcement)

        Else
            Rules.AddRange(collectionCopy.ValidateReportOkToAdd(ReportToAdd.ReportRow.ReportID))
        End If

        If Rules.IsAllValid Then
            collectionCopy.Add(ReportToAdd.Report(0))
        Else
            Return Rules
        End If


        ' just check paper reports not defined layout
        If Len(ReportToAdd.ReportRow.PaperLayoutCustom) = 0 Then

            If ReportToAdd.AllocatedSubReports.Count > 0 Then
                For Each rowSubReport As CCC_Report_AllocatedSubReportRow In ReportToAdd.AllocatedSubReports.SelectOrdered(CCC_Report_AllocatedSubReportDataTable.SubReportFilterType.SubReport)

                    Dim SubReport As CCCReportDataSet = rowSubReport.Report

                    If SubReport IsNot Nothing Then

                        ValidateChartLinkedReportsForReport(MainReport, SubReport, AllocatedSubReportName, collectionCopy, Rules)

                    Else
                        Throw New CCCBusinessException(String.Format("Subreport with ID '{0}' was not found", rowSubReport.ReportID))
                    End If
                Next
            End If
        End If

        If MainReport.ReportRow.ReportTypeID = ReportType.Aggregated Then
            Dim colColumnNames As List(Of String) = CCCbaseRDL.GetColumnsToLinkAggregatedData(MainReport, ReportToAdd, True)

            If colColumnNames.Count > 0 Then


                Dim strColumnNames As String = ""
                For Each strName In colColumnNames
                    If Len(strColumnNames) > 0 Then
                        strColumnNames &= ", "
                    End If
                    strColumnNames &= strName
                Next

                Dim massage As String = "Unable to find matching columns to link data between the reports '" & MainReport.ReportRow.ReportName & "' and '" & ReportToAdd.ReportRow.ReportName & "'" & vbCrLf & vbCrLf & _
                                             " Invalid Columns: " & strColumnNames & vbCrLf & vbCrLf & _
                                             "NOTE: For aggregated data it doesn't have access to the primary key values so it just matches using Report Column Names or Data Source Column Names. It also checks the Data Types match."

                Rules.Add(massage, EnforcementLevel.NoEnforcement)
            End If
        End If

        Return Rules
    End Function


    Private Class ReportCollection
        Inherits Dictionary(Of Guid, String)

        Public Sub New()
            MyBase.New()
        End Sub

        Public Shadows Sub Add(Row As CCC_ReportRow)
            CCCCheck.CheckCondition(Row.ReportID.HasValue, "ReportID must have a value")
            Add(Row.ReportID.Value, Row.ReportName)
        End Sub
        Public Shadows Sub Add(ReportID As Guid, ReportName As String)
            MyBase.Add(ReportID, ReportName)
        End Sub

        Public Sub AddRange(collection As ReportCollection)
            For Each key As KeyValuePair(Of Guid, String) In collection
                Me.Add(key.Key, key.Value)
            Next
        End Sub

        Public Function ValidateReportOkToAdd(ReportIDToAdd As Guid) As CCCBrokenRulesList
            Dim Rules As New CCCBrokenRulesList

            If ContainsKey(ReportIDToAdd) Then

                ' only add validation message if first item added in the recursive stack and this is a repeat occurrance
                Rules.Add(GetRecursiveValidationRule(ReportIDToAdd))

            End If

            Return Rules
        End Function

        Private Function GetRecursiveValidationRule(DuplicatedReportID As Guid) As CCCBrokenRule

            If Count = 0 Then
                Return Nothing
            Else

                Dim MainReportName As String = ""
                Dim DuplicatedReportName As String = ""
                Dim ChildReportNameWhichCausedError As String = ""

                Dim index As Integer = 0
                For Each kvp As KeyValuePair(Of Guid, String) In Me
                    Select Case index
                        Case 0
                            MainReportName = kvp.Value

                        Case 1
                            ChildReportNameWhichCausedError = kvp.Value

                    End Select

                    If kvp.Key = DuplicatedReportID Then
                        DuplicatedReportName = kvp.Value

                    End If

                    index += 1
                Next

                If Len(ChildReportNameWhichCausedError) = 0 Then
                    ChildReportNameWhichCausedError = MainReportName
                End If

                If String.Equals(MainReportName, ChildReportNameWhichCausedError, StringComparison.OrdinalIgnoreCase) Then
                    Return New CCCBrokenRule(String.Format("The report '{0}' cannot contain itself as a subreport.", MainReportName), EnforcementLevel.StrictEnforcement)
                Else
                    Return New CCCBrokenRule(String.Format("The allocated subreport '{0}' contains a subreport '{1}' which would result in an infinite loop.", ChildReportNameWhichCausedError, DuplicatedReportName), EnforcementLevel.StrictEnforcement)
                End If
            End If

        End Function

    End Class

    Public Shared Function ValidateSubreportsForReport(Report As CCCReportDataSet) As CCCBrokenRulesList

        Using trn As CCCTransactionScope = Report.CreateTransactionScope

            If Report.ReportRow.IncludesSubreport.HasValue AndAlso Report.ReportRow.IncludesSubreport.Value AndAlso Report.AllocatedSubReports.Count > 0 Then
                Return ValidateSubreportsForReport(Report, Nothing, Nothing)

            Else
                Return New CCCBrokenRulesList

            End If
        End Using
    End Function

    Private Shared Function ValidateSubreportsForReport(Report As CCCReportDataSet, Collection As ReportCollection, Rules As CCCBrokenRulesList) As CCCBrokenRulesList

        If Rules Is Nothing Then
            Rules = New CCCBrokenRulesList
        End If
        If Collection Is Nothing Then
            Collection = New ReportCollection
        End If


        Dim collectionCopy As New ReportCollection
        collectionCopy.AddRange(Collection)

        Rules.AddRange(collectionCopy.ValidateReportOkToAdd(Report.ReportRow.ReportID.Value))

        If Rules.IsAllValid Then
            collectionCopy.Add(Report.Report(0))
        Else
            Return Rules
        End If


        ' just check paper reports not defined layout
        If Len(Report.ReportRow.PaperLayoutCustom) = 0 Then
            If Report.AllocatedSubReports.Count > 0 Then
                For Each rowSubReport As CCC_Report_AllocatedSubReportRow In Report.AllocatedSubReports.SelectOrdered(CCC_Report_AllocatedSubReportDataTable.SubReportFilterType.SubReport)

                    Dim SubReport As CCCReportDataSet = rowSubReport.Report

                    If SubReport IsNot Nothing Then
                        ValidateSubreportsForReport(SubReport, collectionCopy, Rules)

                    Else
                        Throw New CCCBusinessException(String.Format("Subreport with ID '{0}' was not found", rowSubReport.ReportID))
                    End If
                Next
            End If
        End If

        Return Rules
    End Function

    Public Function AddReportDataSource(Report As CCCReportDataSet,
                                        UserViewForReport As CCCDataViewDataSet,
                                        UserViewForReportDataSource As CCCDataViewDataSet,
                                        ReportDataLoader As CCCbaseReportDataLoader,
                                        DataRegion As RDLDataRegion,
                                        rdl As CCCRDLGenerator) As Boolean

        Dim reportdata As CCCReportDataForChartAndPaper = ReportDataLoader.GetReportDataForChartAndPaper(Report, UserViewForReport, UserViewForReportDataSource, DataRegion, LoadInDashboard)

        If reportdata.PaperDataTable IsNot Nothing Then
            CleanReportDataTable(reportdata.PaperDataTable)
            AddReportDataSourceCore(reportdata.PaperDataTable, rdl.GetDataSetName(False))

        End If
        If reportdata.ChartDataTable IsNot Nothing Then
            CleanReportDataTable(reportdata.ChartDataTable)
            AddReportDataSourceCore(reportdata.ChartDataTable, rdl.GetDataSetName(True))

        End If

        Dim SubReportIndex As Integer = 0

        For Each rowAllocatedSubReport As CCC_Report_AllocatedSubReportRow In Report.AllocatedSubReports.SelectOrdered()
            If rowAllocatedSubReport.IsLinkedSeparateSubReport.GetValueOrDefault Then
                Dim rdlSub As CCCRDLGenerator = rowAllocatedSubReport.GetSubReportRDLGenerator(rdl)
                Dim dstSubReport As CCCReportDataSet = rowAllocatedSubReport.Report
                SubReportIndex += 1

                Dim SubReportName As String = dstSubReport.ReportRow.ReportName & SubReportIndex.ToString
                Dim datsubreportitemSub As CCCReportDataItem = ReportDataLoader.SubReportDataCollection.GetReportDataItem(SubReportName)

                ' this might want to substitute the link in for the WHERE ?? like in appsREST before.

                Dim dstViewForReportSub As CCCDataViewDataSet = datsubreportitemSub.UserViewForReport
                Dim dstViewForReportDataSourceSub As CCCDataViewDataSet = datsubreportitemSub.UserViewForReportDataSource


                Dim datasub As CCCReportDataForChartAndPaper = ReportDataLoader.GetReportDataForChartAndPaper(dstSubReport, dstViewForReportSub, dstViewForReportDataSourceSub, DataRegion, LoadInDashboard)

                If datasub.PaperDataTable IsNot Nothing Then
                    CleanReportDataTable(datasub.PaperDataTable)
                    AddReportDataSourceCore(datasub.PaperDataTable, rdlSub.GetDataSetName(False))
                End If
                If datasub.ChartDataTable IsNot Nothing Then
                    CleanReportDataTable(datasub.ChartDataTable)
                    AddReportDataSourceCore(datasub.ChartDataTable, rdlSub.GetDataSetName(True))
                End If
            End If
        Next

        Return reportdata.PaperDataTable IsNot Nothing AndAlso reportdata.PaperDataTable.Rows.Count > 0 OrElse
               reportdata.ChartDataTable IsNot Nothing AndAlso reportdata.ChartDataTable.Rows.Count > 0
    End Function

    Protected MustOverride Sub EnsureHasReportViewer()

    Protected MustOverride Sub ClearDataSources()
    Protected Function GetDataForSubReport(ReportPath As String, ParameterValues As Dictionary(Of String, String), GenerateChartSQL As Boolean) As DataView
        Dim str1 As String = ReportPath
        Dim strSubreportDatasource As String = Nothing
        Dim dvwInfo As DataView = Nothing
        If Len(str1) = 0 Then
            'error : code Generated or #ReportDefinitionStream.ReadLine does not match ReportPath at , subreport reportname = ' "
            Me.LogSubreportBusinessException("", "", "Data retrieval failed for one or more subreports. This is most likely due an older version of 'Microsoft Report Viewer 2012 runtime' being installed on the machine performing the report rendering, please download and install the latest version from Microsoft website.")
        Else
            Try
                Dim CurrentRDL As CCCbaseReportDataLoader = CurrentReportDataLoader

                Dim reportdataitem As CCCReportDataItem = CurrentRDL.SubReportDataCollection.GetReportDataItem(str1)
                Dim tblSubReportData As DataTable = Nothing

                If (reportdataitem.Data IsNot Nothing) Then
                    If GenerateChartSQL Then
                        tblSubReportData = reportdataitem.Data.ChartDataTable
                    Else
                        tblSubReportData = reportdataitem.Data.PaperDataTable
                    End If
                End If

                If tblSubReportData Is Nothing Then
                    Return Nothing
                End If

                Dim Parameters As New Dictionary(Of CCCDataColumn, String)

                If tblSubReportData IsNot Nothing Then
                    strSubreportDatasource = CType(tblSubReportData, CCCReportDataTable).DataSourceName

                    For Each ParamKey In ParameterValues.Keys
                        ' need to try and find report column with CCCDataColumn.DataSourceColumnInfo.ColumnName = ParamKey
                        Dim column As CCCDataColumn = FindReportColumnFromDataSourceColumnName(tblSubReportData, ParamKey)
                        If column Is Nothing Then
                            ' TEMP: for the Data Warning
                            Me.LogSubreportBusinessException(CType(tblSubReportData, CCCReportDataTable).DataSourceName, ParamKey, "The column relating to the subreport parameter '" & ParamKey & "' was not found in the subreport datasource.")
                        Else
                            Dim ParamValue As String = ParameterValues(ParamKey)
                            Parameters.Add(column, ParamValue)
                        End If
                    Next

                    dvwInfo = CurrentRDL.GetFilteredSubReportData(tblSubReportData, Parameters)

                    CleanReportDataTable(dvwInfo.Table)
                End If


            Catch exThreadAbort As Threading.ThreadAbortException
                ' no need to log it.
            Catch ex As Exception
                Me.LogSubreportBusinessException(strSubreportDatasource, str1, ex.Message)
            End Try
        End If
        Return dvwInfo
    End Function

    Protected Function FindReportColumnFromDataSourceColumnName(tblSubReportData As DataTable, ColumnName As String) As CCCDataColumn
        Dim ColumnToUse As CCCDataColumn = Nothing

        For Each column As DataColumn In tblSubReportData.Columns
            Dim cccReportColumn As CCCDataColumn = TryCast(column, CCCDataColumn)
            ' find column exactly matching and if identified after is calculated then use that column, but check it is not 
            If cccReportColumn IsNot Nothing Then
                If cccReportColumn.DataSourceColumnInfo IsNot Nothing Then
                    If String.Equals(cccReportColumn.DataSourceColumnInfo.ColumnName, ColumnName, StringComparison.OrdinalIgnoreCase) Then
                        If cccReportColumn.ReportColumnInfo IsNot Nothing AndAlso Not cccReportColumn.ReportColumnInfo.IsReportColumnExpressionTextSet Then
                            ' if match found then stop searching
                            ColumnToUse = cccReportColumn
                            Exit For
                        End If
                    End If
                End If
            End If
        Next
        If ColumnToUse Is Nothing Then
            For Each column As DataColumn In tblSubReportData.Columns
                Dim cccReportColumn As CCCDataColumn = TryCast(column, CCCDataColumn)

                ' find column exactly matching
                If cccReportColumn IsNot Nothing Then
                    If cccReportColumn.DataSourceColumnInfo IsNot Nothing Then
                        If String.Equals(cccReportColumn.DataSourceColumnInfo.ColumnName, ColumnName, StringComparison.OrdinalIgnoreCase) Then

                            ColumnToUse = cccReportColumn
                            Exit For

                        End If
                    End If
                End If

            Next
        End If
        If ColumnToUse Is Nothing Then
            ColumnToUse = TryCast(tblSubReportData.Columns(ColumnName), CCCDataColumn)
        End If
        If ColumnToUse Is Nothing Then
            ' this is likely becuase the sql is based on the column expression names and the report column name contain reserved characters e.g. '.' or ',' or '-'
            ' so we will remove all the dodgy characters and then check the datasource column names again.

            Dim strDataSourceColumnName As String = CCCRDLLibrary.CleanColumnName(ColumnName)

            ' just in case still not found column lets try without reserved characters
            For Each column As DataColumn In tblSubReportData.Columns
                Dim cccReportColumn As CCCDataColumn = TryCast(column, CCCDataColumn)

                If cccReportColumn IsNot Nothing AndAlso String.Equals(strDataSourceColumnName, CCCRDLLibrary.CleanColumnName(column.ColumnName), StringComparison.Ordinal) Then
                    ColumnToUse = cccReportColumn
                    Exit For
                End If

            Next
        End If
        Return ColumnToUse
    End Function
    Protected MustOverride Sub AddReportDataSourceCore(ReportDataTable As DataTable, DataSourceName As String)

    Protected Overridable Sub CleanReportDataTable(Data As DataTable)
        For Each item As DataColumn In Data.Columns
            ' this is to fix a problem with some older columns which had hidden carriage returns inside their names
            If item.ColumnName.Contains(vbCrLf) Then
                item.ColumnName = CCCRDLLibrary.CleanDataFieldColumnName(item.ColumnName)
                item.Caption = item.ColumnName
            End If
        Next
    End Sub

#Region " IDisposable Support "

    Private disposedValue As Boolean 'To detect redundant calls

    ' This code added by Visual Basic to correctly implement the disposable pattern.
    Public Sub Dispose() Implements IDisposable.Dispose
        ' Do not change this code.  Put cleanup code in Dispose(ByVal disposing As Boolean) above.
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub

    ' IDisposable
    Protected Overridable Sub Dispose(ByVal disposing As Boolean)
        If Not Me.disposedValue Then
            If disposing Then
            End If
        End If
        Me.disposedValue = True
    End Sub

#End Region

    ''' <summary>
    ''' Deciding if the report error/warning should be presented to the users
    ''' (will be logged irregardless of whether user is notified or not,
    ''' but only the user notified errors will prevent report from rendering)
    ''' </summary>
    ''' <remarks>
    ''' Since several of the messages may be repeated continuosly if they occur, it is essential 
    ''' to select what should be shown to the user from a logic point of view
    ''' </remarks>
    Protected Overridable Function ShouldInformUserAboutReportGeneratorErrorOrWarning(Code As String, ObjectName As String, ObjectType As String, Message As String, IsWarning As Boolean) As Boolean
        If IsWarning AndAlso String.Equals(Code, "rsRuntimeErrorInExpression", StringComparison.OrdinalIgnoreCase) AndAlso LCase(Message).Contains("arithmetic operation resulted in an overflow") Then
            Return True
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' Logs the error/warning (with raw details)
    ''' Also adds it as a Rule to given Rules 'collection' (will be shown to User)
    ''' if 'ShouldInformUserAboutReportGeneratorErrorOrWarning()' allows
    ''' </summary>
    Public Sub AddReportErrorOrWarningAsBrokenRule(rules As CCCBrokenRulesList, Code As String, ObjectName As String, ObjectType As String, Message As String, IsWarning As Boolean)

        CCCCheck.CheckNotNothing(rules, "rules")

        If ShouldInformUserAboutReportGeneratorErrorOrWarning(Code, ObjectName, ObjectType, Message, IsWarning) Then
            If IsWarning Then
                rules.Add(Message, EnforcementLevel.NoEnforcement)
            Else
                rules.Add(Message, EnforcementLevel.StrictEnforcement)
            End If
        End If

    End Sub

End Class
