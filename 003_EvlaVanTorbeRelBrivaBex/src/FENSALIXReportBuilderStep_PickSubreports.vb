Option Explicit On

Imports Janus.Windows.GridEX
Imports EvlaVan.TorbeRel.VallaDor
Imports EvlaVan.TorbeRel.VallaDor.CCCDataSetLibrary

Public Class FENSALIXReportBuilderStep_PickSubreports
    Inherits FENSALIXBaseReportBuilderWizardStep

    Protected Overrides Sub OnWizardArriveAtStep(ByVal sender As Object, ByVal e As WizardArgs)
        AllocateUnallocateReport.SetAvailableAllocatedGrids(grdAvailableReport, grdSelectedReport, True, True)
        ' Whatever value is stored, the flag is True once this block ends.
        Dim oIncludeSubReport As Boolean? = MyReportDefinition.Report(0).IncludesSubreport
        If Not oIncludeSubReport.HasValue Then
            ' arriving into this step for the first time,  Set default values to indicate including subreports
            MyReportDefinition.Report(0).IncludesSubreport = True
        ElseIf Not MyReportDefinition.Report(0).IncludesSubreport Then
            ' Reverse old selected value every time we come back into this step
            MyReportDefinition.Report(0).IncludesSubreport = True
        End If

        ' Both grids are rebuilt only when the step is actually shown. Passing through leaves
        ' their data sources as they were.
        If Not e.IsPassingThrough Then
            SetupAvailableGrid()
            SetupAllocatedGrid()
        End If

    End Sub

    Protected Overrides Sub OnWizardCancelStep(ByVal sender As Object, ByVal e As WizardArgs)
        StoreChanges()
    End Sub

    ''' <summary>
    ''' This does nothing here. Cancelling runs only what a derived class puts in it.
    ''' </summary>
    Protected Overridable Sub StoreChanges()

    End Sub

    Protected Overrides Sub OnWizardValidateStep(ByVal sender As Object, ByVal e As WizardArgs)

        ' Need to force one subreport to be selected for 'Container report'
        If e.Direction = NavigationDirection.Forward AndAlso MyReportDefinition.AllocatedSubReports.CountOfSubReports(FENSALIX_Report_AllocatedSubReportDataTable.SubReportFilterType.All) = 0 Then
            ' This is checked only when moving forward, so going back with nothing selected is
            ' allowed.
            e.BrokenRules.Add("At least one subreport should be selected for 'Container Report' types")
        End If

        ' Need to make sure there isn't an infinite looping scenario
        Dim oBadSubreports As FENSALIXBrokenRulesList = ValidateInfiniteLoopingSubReports()
        ' Duplicate-column messages go into the same list as the loop results, so both kinds reach
        ' the wizard together.
        ValidateDrillThroughReport(oBadSubreports)

        If Not oBadSubreports.IsAllValid Then
            e.BrokenRules.AddRange(oBadSubreports)
        End If

    End Sub

    Protected Overridable Function ValidateInfiniteLoopingSubReports() As FENSALIXBrokenRulesList
        Return CCCbaseReportViewerHelper.ValidateSubreportsForReport(MyReportDefinition)
    End Function

    Protected Overridable Sub ValidateDrillThroughReport(ByVal rules As FENSALIXBrokenRulesList)
        Dim dctColumnCount As New Dictionary(Of String, Integer)
        Dim dctColumnReport As New Dictionary(Of String, String)
        ' This association is only available when Report is defined
        For Each oSubReport As FENSALIX_Report_AllocatedSubReportRow In MyReportDefinition.AllocatedSubReports
            ' Null flags count as False, and attachment rows are never counted, even when they are
            ' drill-throughs.
            If oSubReport.IsDrillthroughReport.GetValueOrDefault And Not oSubReport.IsAttachment.GetValueOrDefault Then
                ' Keys use the default case-sensitive comparer, so "Amount" and "amount" are
                ' counted as different columns.
                If dctColumnCount.ContainsKey(oSubReport.DrillthroughColumnName) Then
                    dctColumnCount(oSubReport.DrillthroughColumnName) += 1
                Else
                    dctColumnCount.Add(oSubReport.DrillthroughColumnName, 1)
                    ' Only the first report seen on a column is kept, and the message names it.
                    dctColumnReport.Add(oSubReport.DrillthroughColumnName, oSubReport.ReportName)
                End If
            End If
        Next

        For Each ColumnName As String In dctColumnCount.Keys
            ' This gives one message per column however many duplicates it has. For example, three
            ' drill-through rows on column X give a count of 3 and one message.
            If dctColumnCount(ColumnName) > 1 Then
                rules.Add(String.Format("Report '{0}' cannot be defined as a linked report on the same column '{1}' more than once.", dctColumnReport(ColumnName), ColumnName))
            End If
        Next

    End Sub
    ' Setup the selection grid
    Protected Overridable Sub SetupAvailableGrid()

        Dim oTable As FENSALIXDataTable = Nothing
        Dim oDataView As FENSALIXDataViewDataSet = Nothing

        oTable = FENSALIXObjectFactory.CreateObject(Of FENSALIX_ReportDataTable)(Me)
        ' The flag is set before GetReportDataView, so it is already in place when the view is
        ' built.
        CType(oTable, FENSALIX_ReportDataTable).IgnoreReportPermissionsWhenLoading = True
        ' Load all the paper and charts reports - we will do Vista client-wide filtering in the setup sub reports
        oDataView = GetReportDataView(CType(oTable, FENSALIX_ReportDataTable))
        grdAvailableReport.SetDataSource(oTable, oDataView)

    End Sub

    Protected Overridable Sub SetupAllocatedGrid()
        Dim oAllocatedSubReport As FENSALIX_Report_AllocatedSubReportDataTable = MyReportDefinition.AllocatedSubReports
        Dim oDataview As FENSALIXDataViewDataSet

        ' Turn off ID Trimming
        oDataview = oAllocatedSubReport.CreateDataViewForPickSubreportWizardStep(False, False, FENSALIX_Report_AllocatedSubReportDataTable.SubReportFilterType.All)

        ' IsLoaded must be true - it gets set through loading the from the database
        ' It's set here is to trick the grids into loading the grid with the dataview we create.  Therefore,
        ' we avoid reloading from the database and overriding rows we've added that have not been saved yet
        oAllocatedSubReport.HasLoadedData = True
        ' HasLoadedData must be set before this call, or the grid loads from the database instead.
        grdSelectedReport.SetDataSource(oAllocatedSubReport, oDataview)

    End Sub

    Protected Overridable Function GetReportDataView(ByVal Table As FENSALIX_ReportDataTable) As FENSALIXDataViewDataSet
        Dim SetupReportDataView As FENSALIXDataViewDataSet

        SetupReportDataView = Table.CreateDataViewForPickSubreportWizardStep()

        Return SetupReportDataView
    End Function

    Private Sub grdAvailableReport_FormattingRow(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.RowLoadEventArgs) Handles grdAvailableReport.FormattingRow
        OnFormattingRowAvailableGrid(e)
    End Sub

    Protected Overridable Sub OnFormattingRowAvailableGrid(ByVal e As Janus.Windows.GridEX.RowLoadEventArgs)
        ' Need to add a tool tip so the user can see the description of the reports.
        If e.Row.Table.Columns.Contains("Tooltip") Then
            Dim oCell As GridEXCell = e.Row.Cells("Tooltip")
            ' Len of Nothing is 0, so a row with no text gets no icon.
            If Len(oCell.Text) > 0 Then
                oCell.ToolTipText = FENSALIXStringLibrary.WrapLines(oCell.Text)

                ' It turns out that the wrapping works right, but due to the fact that the description can be 250 chars long and wrapped to 
                ' two rows, the tooltip gets difficult to read.  We now just have an information icon that gets populated with the tooltip
                ' and was to only read the tooltip if you choose to.  Don't like that UI, but better options not available right now.
                oCell.Column.ColumnType = Janus.Windows.GridEX.ColumnType.Image
                oCell.Column.CellStyle.ImageHorizontalAlignment = Janus.Windows.GridEX.ImageHorizontalAlignment.Center
                oCell.Column.CellToolTip = CellToolTip.None
                oCell.Image = FENSALIXImageStore.GetImage(FENSALIXImageStore.ImageType.IconInfo)

            End If
        End If
    End Sub
    Private Sub AllocateUnallocateReport_AllocateUnallocate(sender As Object, e As FENSALIXAllocateUnallocate.FENSALIXAllocateUnallocateEventArgs) Handles AllocateUnallocateReport.AllocateUnallocate
        AllocateSubReport(e.Direction)
    End Sub

    Protected Overridable Sub AllocateSubReport(ByVal Direction As FENSALIXMoveAllocatedRows)

        If Direction = FENSALIXMoveAllocatedRows.UnallocateSelectedRow Then
            ' SelectedRows is taken as an array up front, so removing rows does not change what
            ' this loop walks.
            Dim oRows() As FENSALIXDataRow = Me.grdSelectedReport.SelectedRows
            For i As Integer = 0 To oRows.Length - 1
                Dim oSelectedReportRow As FENSALIX_Report_AllocatedSubReportRow = CType(oRows(i), FENSALIX_Report_AllocatedSubReportRow)
                MyReportDefinition.AllocatedSubReports.RemoveRow(oSelectedReportRow)
            Next
            ' Order values are renumbered once, after the whole selection has been removed.
            MyReportDefinition.AllocatedSubReports.RecalculateSubReportOrder()
        Else
            Dim oRows() As FENSALIXDataRow = Me.grdAvailableReport.SelectedRows
            ' Each selected report becomes a new allocated row, even if that report is already
            ' allocated.
            For Each oDataRow As FENSALIXDataRow In oRows
                With MyReportDefinition.AllocatedSubReports
                    Dim oReportRow As FENSALIX_Report_AllocatedSubReportRow = .NewRow
                    ' The parent report must already have an ID, because Value on an empty Guid?
                    ' throws.
                    oReportRow.ReportID = MyReportDefinition.Report(0).ReportID.Value
                    ' The available-report row is read through the allocated table's column names,
                    ' so both tables must share the names used for the report ID and the report
                    ' name.
                    oReportRow.SubReportID = CType(CType(oDataRow, DataRow)(.ReportIDColumn.ColumnName), Guid?)
                    ' CStr throws on a DBNull name, so every available report needs a name.
                    oReportRow.ReportName = CStr(CType(oDataRow, DataRow)(.ReportNameColumn.ColumnName))
                    .Rows.Add(oReportRow)
                End With
            Next
        End If
    End Sub

    Private Sub OrderSubReport_UpDown(sender As Object, e As FENSALIXUpDown.FENSALIXUpDownEventArgs) Handles OrderSubReport.UpDown
        ReOrderSubReport(e.Direction)
    End Sub

    Protected Overridable Sub ReOrderSubReport(ByVal Direction As FENSALIXMoveOrderedRows)
        ' Only the rows selected in the grid move, and their new positions are written to the
        ' SubReportOrder column.
        FENSALIXJanusGridExLibrary.MoveOrderedSelectedRows(grdSelectedReport.DataGrid, MyReportDefinition.AllocatedSubReports.SubReportOrderColumn.ColumnName, Direction)
    End Sub
End Class
