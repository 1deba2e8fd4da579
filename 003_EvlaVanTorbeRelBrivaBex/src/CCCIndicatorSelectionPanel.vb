' Shows the indicator icon rows of one report column in a grid, with a preview of the icons in
' their order. Rows are limited to the matching report, column and chart flag. Nothing is loaded
' until Initialise supplies the report and column, because SetupGrid and the new-row defaults do
' nothing while the report is Nothing. A "default icons from set" command is attached to the grid,
' and its UpdateGrid event rebuilds the grid through SetupGrid. Validate checks that each row's
' Min/Max range neither overlaps nor leaves a gap before the next row's range.
Imports EvlaVan.TorbeRel.VallaDor

<System.ComponentModel.ToolboxItem(True), System.ComponentModel.DesignTimeVisible(True)> _
Public Class CCCIndicatorSelectionPanel

    Private m_ReportColumnRow As CCC_Report_ColumnRow
    Private m_Report As CCCReportDataSet
    Private m_blnIsOnChart As Boolean
    ''' <summary>
    ''' Created on first use by the DefaultIndicatorIconsFromSet property, never directly.
    ''' </summary>
    Private m_cmdDefaultIndicatorIconsFromSet As CCCDefaultIndicatorIconsFromSetCommand = Nothing

    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' Event handler for the UpdateGrid event of the control
    ''' </summary>
    ''' -----------------------------------------------------------------------------
    Private Sub DefaultIndicatorIconsFromSet_UpdateGrid(ByVal sender As Object, ByVal e As EventArgs)
        SetupGrid()
    End Sub

    Private Sub SetupGridCommands()
        btnDefaultIconSets.Command = DefaultIndicatorIconsFromSet
        grdIcons.GetCommands(False).EnsureCommandIsAdded(DefaultIndicatorIconsFromSet)
        grdIcons.AddCustomButtons(btnDefaultIconSets)
    End Sub

    Public Sub Initialise(ByVal Report As CCCReportDataSet, ByVal ReportColumnRow As CCC_Report_ColumnRow, ByVal IsOnChart As Boolean)
        CCCCheck.CheckNotNothing(Report, "Report")
        CCCCheck.CheckNotNothing(ReportColumnRow, "ReportColumnRow")

        Me.m_Report = Report
        Me.m_ReportColumnRow = ReportColumnRow
        m_blnIsOnChart = IsOnChart

        'Create the "Default indicator icons from set" command
        'This needs to be here - it cannot be created in the sub created method because the data is only loaded when this sub is created
        DefaultIndicatorIconsFromSet.ReportColumnRow = Me.m_ReportColumnRow
        DefaultIndicatorIconsFromSet.Report = Me.m_Report
        DefaultIndicatorIconsFromSet.IsOnChart = Me.m_blnIsOnChart

        ' Builds the filtered grid now that the report and column are known; SetupGrid also
        ' refreshes the preview.
        SetupGrid()
    End Sub

    ''' <summary>
    ''' On first access this creates the command through the object factory and hooks its UpdateGrid
    ''' event, so the handler is attached only once. SetupGridCommands and Initialise both go
    ''' through this property, so they share the same instance.
    ''' </summary>
    Private ReadOnly Property DefaultIndicatorIconsFromSet() As CCCDefaultIndicatorIconsFromSetCommand
        Get
            If Me.m_cmdDefaultIndicatorIconsFromSet Is Nothing Then
                Me.m_cmdDefaultIndicatorIconsFromSet = CCCObjectFactory.CreateObject(Of CCCDefaultIndicatorIconsFromSetCommand)(Me)
                AddHandler Me.m_cmdDefaultIndicatorIconsFromSet.UpdateGrid, AddressOf DefaultIndicatorIconsFromSet_UpdateGrid
                Me.m_cmdDefaultIndicatorIconsFromSet.IsSystemCommand = True
            End If
            Return Me.m_cmdDefaultIndicatorIconsFromSet
        End Get
    End Property

    Private Sub UpdateIndicatorIconPreview()
        ' The preview is skipped until the control is created, visible and initialised.
        ' OnVisibleChanged catches up when the panel becomes visible after data was changed while
        ' it was hidden.
        If Created AndAlso Visible AndAlso m_Report IsNot Nothing AndAlso m_ReportColumnRow IsNot Nothing Then
            Dim objIndicatorIconRows As CCC_Report_Column_IndicatorIconRow() = m_ReportColumnRow.FindIndicatorIconsInOrder(m_blnIsOnChart)
            CccIndicatorIconPreview1.SetIndicatorIcons(objIndicatorIconRows)
        End If
    End Sub

    Protected Overrides Sub OnVisibleChanged(ByVal e As EventArgs)
        MyBase.OnVisibleChanged(e)
        UpdateIndicatorIconPreview()
    End Sub

    Private Sub SetupGrid()
        If Me.m_Report IsNot Nothing Then
            SetupGridCommands()


            ' The view covers every indicator icon row in the report. The filters below narrow it
            ' to this report, this column and the IsOnChart flag, sorted by MinValue ascending.
            Dim objCCCDataView As CCCDataViewDataSet = CCCDataViewDataSet.CreateDataView(m_Report.Column_IndicatorIcon)

            'Add the PK columns and the displayed columns
            objCCCDataView.Columns.AddPKColumns()
            objCCCDataView.Columns.EnsureColumnsAreSelected(True, False, _
                        m_Report.Column_IndicatorIcon.ReportIndicatorIconColumn, _
                        m_Report.Column_IndicatorIcon.ColourColumn, _
                        m_Report.Column_IndicatorIcon.MinValueColumn, _
                        m_Report.Column_IndicatorIcon.MaxValueColumn)

            objCCCDataView.SortOrders.SetColumnSortOrder(SortDirection.Ascending, m_Report.Column_IndicatorIcon.MinValueColumn)

            objCCCDataView.Filters.SetColumnFilter(m_Report.Column_IndicatorIcon.ReportIDColumn, m_Report.ReportRow.ReportID.Value)
            objCCCDataView.Filters.SetColumnFilter(m_Report.Column_IndicatorIcon.ReportColumnIDColumn, Me.m_ReportColumnRow.ReportColumnID.Value)
            objCCCDataView.Filters.SetColumnFilter(m_Report.Column_IndicatorIcon.IsOnChartColumn, m_blnIsOnChart)

            grdIcons.SetDataSource(m_Report.Column_IndicatorIcon, objCCCDataView)
            UpdateIndicatorIconPreview()

        End If
    End Sub

    ''' <summary>
    ''' New rows take the same report ID, column ID and chart flag that the view filters on, so a
    ''' row added in the grid stays visible in it. The column caption is copied as well.
    ''' </summary>
    Private Sub grdIcons_CustomDefaultValues(ByVal sender As Object, ByVal e As CCCDataRowEventArgs) Handles grdIcons.CustomDefaultValues

        If Me.m_Report IsNot Nothing Then

            Dim objRow As CCC_Report_Column_IndicatorIconRow = e.Row

            objRow.ReportID = Me.m_Report.ReportRow.ReportID.Value
            objRow.ReportColumnCaption = m_ReportColumnRow.Caption
            objRow.ReportColumnID = Me.m_ReportColumnRow.ReportColumnID.Value
            objRow.IsOnChart = m_blnIsOnChart
        End If
    End Sub

    Public Function Validate() As CCCBrokenRulesList
        Dim objBrokenRules As New CCCBrokenRulesList

        If Me.m_Report IsNot Nothing Then

            ' The rows come back ordered, and each row's MinValue is compared with the previous
            ' row's MaxValue; empty values count as 0. Examples: 1-10,10-20 passes (10 is not
            ' below 10, and the difference 0 is not above 1). 1-10,9-20 is a strict error (9 <
            ' 10). 1-10,12-20 is a warning (12 - 10 = 2). 1-10,11-20 passes.
            Dim objIndicatorIconRows As CCC_Report_Column_IndicatorIconRow() = m_ReportColumnRow.FindIndicatorIconsInOrder(m_blnIsOnChart)

            ' Starting at 1 means zero or one rows produce no broken rules.
            For intLoop As Integer = 1 To objIndicatorIconRows.Count - 1
                'Check the values for overlaps and gaps
                If objIndicatorIconRows(intLoop).MinValue.GetValueOrDefault < objIndicatorIconRows(intLoop - 1).MaxValue.GetValueOrDefault Then
                    objBrokenRules.Add("The Min/Max values cannot overlap by more than one. For example 1-10,10-20,... is OK, but 1-10,9-20,... is not", EnforcementLevel.StrictEnforcement)
                ElseIf objIndicatorIconRows(intLoop).MinValue.GetValueOrDefault - objIndicatorIconRows(intLoop - 1).MaxValue.GetValueOrDefault > 1 Then
                    objBrokenRules.Add("There is a gap is the numbering of the Max/Min values. For example 1-10,12-20,...", EnforcementLevel.WarningEnforcement)
                End If
            Next
        End If

        Return objBrokenRules
    End Function

    ''' <summary>
    ''' Any edit in the grid redraws the preview, so it follows unsaved changes.
    ''' </summary>
    Private Sub grdIcons_DataChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles grdIcons.DataChanged
        UpdateIndicatorIconPreview()
    End Sub
End Class
