' Edits the chart settings of one report column: which chart axis it sits on, how it is
' aggregated, and the shape, type and arrangement of its gauge. InitialiseFormForDataRow drives
' the setup. After the base class binds the row, it picks panels by the report's chart type, ticks
' gauge radio buttons from the stored values, loads the axis and aggregation combos, and wires the
' percentage wizard command. Control handlers then write back into DataRow and re-run the shared
' show/hide routines, so those routines must give the same result however often they run.
' IsInitialisingFormForDataRow keeps handlers from flagging user edits or forcing defaults during
' setup.
Imports EvlaVan.TorbeRel.VallaDor
Imports EvlaVan.TorbeRel.VallaDor.CCCRDLLibrary
Imports Janus.Windows.UI.Tab
Imports System.Linq
Imports EvlaVan.TorbeRel.VallaDor.FENSALIXDataTypeConverter


Public Class FENSALIXReportBuilderStep_ChartColumnsDetails
    Inherits FENSALIXReportBuilderStep_ChartColumnsDetailsInner

#Region "Properties"
    Protected Property LinkedReportRow As FENSALIX_Report_AllocatedSubReportRow
    Property MyReportDataset As FENSALIXReportDataSet
    ''' <summary>
    ''' Uses the first Report row of MyReportDataset when one was assigned, otherwise the base
    ''' DataSet's ReportRow. Most methods here dereference ReportRow.ChartTypeID, so one of the two
    ''' must be available before the form is initialised.
    ''' </summary>
    ReadOnly Property ReportRow() As FENSALIX_ReportRow
        Get
            If MyReportDataset IsNot Nothing Then
                Return MyReportDataset.Report(0)
            Else
                Return Me.DataSet?.ReportRow
            End If
        End Get
    End Property
#End Region

    ''' <summary>
    ''' Raised from OnChangesStored, only after the base class has finished storing, so listeners
    ''' see the saved state.
    ''' </summary>
    Public Event OnChangesSaved()

    '------------------------------------------------------------------
    Protected Overrides Sub SaveDataSetChanges(ByVal IgnoreDataConflicts As Boolean)
        Dim xx = Me.DataRow.IncludeInChartByDefault.GetValueOrDefault()
        MyBase.SaveDataSetChanges(IgnoreDataConflicts)
    End Sub

    '------------------------------------------------------------------
    Public Sub ShowHideOptionsForGaugeTypes()

        ' Both flags come from the report row and the column row together. Every gauge-specific
        ' field below is shown whenever either flag is true.
        Dim okRD As Boolean = CCCRDLLibrary.IsRadialGauge(ReportRow, DataRow)
        Dim okLin As Boolean = CCCRDLLibrary.IsLinearGauge(ReportRow, DataRow)

        'Lets make our show / hide decisions
        grpRadialGaugeShape.Visible = okRD
        grpLinearGaugeShape.Visible = okLin
        ' An indicator gauge cannot add a scale to an existing gauge. A column with no gauge type
        ' yet counts as allowing the scale.
        optGaugeScale.Enabled = Not (DataRow.ChartColumnGaugeTypeID.HasValue AndAlso DataRow.ChartColumnGaugeTypeID.Value = ChartColumnGaugeType.Indicator)    'NO additional scale for indicators

        'Check if user has selected addition scale for indicators previously
        If optGaugeScale.Enabled = False AndAlso optGaugeScale.Checked = True Then
            ' Moves the selection off a scale option that has just been disabled, so the row is
            ' not left with an arrangement the user can no longer see or change.
            optGaugeSeparateGauge.Checked = True
        End If

        pnlGauges.Visible = CCCRDLLibrary.IsGauge(ReportRow.ChartTypeID)
        GaugePointerTypeFensalixField.Visible = okRD Or okLin
        ScaleRangeMinFensalixField.Visible = okRD Or okLin
        ScaleRangeMaxFensalixField.Visible = okRD Or okLin
        GaugeMultiplyFensalixField.Visible = okRD Or okLin
        pnlScaleRanges.Visible = okRD Or okLin
        GaugeFrameShapeFensalixField.Visible = okRD Or okLin

        'Pointer  is only for gauge.  Chart colour for text is different
        '------------------------------------------------------------------
        If okRD Or okLin Then
            ' Radial and linear gauges colour a pointer, while other chart types use the same
            ' field for text, so only the caption changes.
            lblMainColour.Text = "Pointer Colour:"
        Else
            lblMainColour.Text = "Text Colour:"
        End If
    End Sub


    Public Overrides Sub InitialiseFormForDataRow(ByVal Row As FENSALIX_Report_ColumnRow, ByVal MakeFieldsReadOnly As Boolean)

        ' The base call must come first because it binds DataRow, which everything below reads.
        MyBase.InitialiseFormForDataRow(Row, MakeFieldsReadOnly)

        Dim IsGaugeChart As Boolean = CCCRDLLibrary.IsGauge(ReportRow.ChartTypeID)
        Dim IsStatistical As Boolean = CCCRDLLibrary.IsNumberChartType(ReportRow.ChartTypeID)

        'for legacy - set gauge type to radial
        If IsGaugeChart Then
            ' Rows saved without a gauge type are given Radial here. Because this only happens for
            ' gauge charts, the later Select on ChartColumnGaugeTypeID.Value always has a value to
            ' read.
            If Not DataRow.ChartColumnGaugeTypeID.HasValue Then DataRow.ChartColumnGaugeTypeID = ChartColumnGaugeType.Radial
        End If

        'Lets make our show / hide decisions
        pnlCharts.Visible = IsGaugeChart = False    'any charts that are not gauge
        ' Runs after the legacy default so the indicator checks inside it see a gauge type.
        ShowHideOptionsForGaugeTypes()

        ' Number charts reuse the gauge panel and scale ranges but none of the ordinary chart
        ' options. Every child of pnlCharts is hidden, and pnlGauges is forced visible even though
        ' ShowHideOptionsForGaugeTypes hid it for a non-gauge type.
        If CCCRDLLibrary.IsNumberChartType(ReportRow.ChartTypeID) Then
            For Each ctrl In FENSALIXFormLibrary.GetAllChildControls(pnlCharts)
                ctrl.Visible = False
            Next
            pnlGauges.Visible = True
            pnlScaleRanges.Visible = True
        End If

        ' Drill-through to a sub report is offered only for ordinary charts, not for gauges or
        ' number charts.
        ReportAllocatedSubReportIDFensalixField.Visible = Not IsGaugeChart AndAlso Not IsStatistical

        pnlGaugeType.Visible = IsGaugeChart

        If IsGaugeChart Then
            'Temporary for sweep - kept for indicator
            optGaugeTypeRadial.Visible = True

            ' Ticking these buttons raises optGaugeType_CheckedChanged, but that handler returns
            ' early while the form is initialising, so the row is not rewritten.
            Select Case DataRow.ChartColumnGaugeTypeID.Value
                Case ChartColumnGaugeType.Linear
                    optGaugeTypeLinear.Checked = True
                Case ChartColumnGaugeType.Indicator
                    optGaugeTypeIndicator.Checked = True
                Case Else
                    optGaugeTypeRadial.Checked = True
            End Select
        End If

        ' Turns the stored angles and aspect ratio back into preset radio buttons. The presets map
        ' to the same values they were read from, so any handler that writes them back leaves the
        ' row unchanged.
        InferGaugeOptions(Row)
        SetGaugeArrangementOptions()

        'Show / Hide handled separately as data control name is dynamic / changes on run time scraping a bit ugly
        With ChartShowDataAsLineFensalixField
            .CaptionOverride = ""
            .CustomDataControlToolTipText = ""

            ' Line charts show the field with its default caption. Scatter charts reuse it to mark
            ' this column as the size of the previous statistical column.
            If ReportRow.ChartTypeID = ChartType.LinePlain OrElse ReportRow.ChartTypeID = ChartType.LinePlain _
            OrElse ReportRow.ChartTypeID = ChartType.LinePlain Then
                .Visible = True
            ElseIf ReportRow.ChartTypeID = ChartType.ScatterPlain Then
                .Visible = True
                .CaptionOverride = "Use As Scatter Chart Size"
                .CustomDataControlToolTipText = "This column will be used as the size of the previous Statistical Column in the Chart"
            Else
                .Visible = False
            End If
        End With

        ' The percentage-label option applies only to pie charts and is hidden for every other
        ' type.
        With ChartShowPieLabelAsPercentageFensalixField
            If ReportRow.ChartTypeID = ChartType.PiePlain OrElse ReportRow.ChartTypeID = ChartType.PiePlain _
            OrElse ReportRow.ChartTypeID = ChartType.PiePlain Then
                .Visible = True
            ElseIf ReportRow.ChartTypeID = ChartType.PiePlain OrElse ReportRow.ChartTypeID = ChartType.PiePlain _
            OrElse ReportRow.ChartTypeID = ChartType.PiePlain Then
                .Visible = True
            Else
                .Visible = False
            End If
        End With

        ' LoadValues sets the axis from the stored aggregation, which runs
        ' cboChartAxis_ValueChanged in its initialising branch. The axis list is then restricted
        ' by chart type and the aggregation list reloaded. SetupControls runs last so the
        ' percentage fields reflect the loaded aggregation.
        LoadValues()
        SetupSettingsPanel()
        LoadChartAxisCombo()
        LoadChartAggregationTypeCombo(False)
        SetupIndicatorIconTabAndCheckBox()
        btnEditPercentage.Command = EditPercentageByWizardCommand

        SetupControls()
    End Sub


#Region "Fields"
    Private m_EditPercentageByWizardCommand As FENSALIXEditPercentageByWizardCommand

    ''' <summary>
    ''' Created on first read and cached, so the WizardFinished handler is attached only once per
    ''' form. The command is bound to this column row and targets its
    ''' ChartCustomAggregationExpression field.
    ''' </summary>
    Public ReadOnly Property EditPercentageByWizardCommand As FENSALIXEditPercentageByWizardCommand
        Get
            If m_EditPercentageByWizardCommand Is Nothing Then

                Dim cmd = FENSALIXObjectFactory.CreateObject(Of FENSALIXEditPercentageByWizardCommand)(Me)

                cmd.Initialise(DataTable, Me, DataRow, FENSALIXPercentExpressionWizardForm.ReportColumnExpressionField.ChartCustomAggregationExpression)
                cmd.IsSystemCommand = True

                m_EditPercentageByWizardCommand = cmd

                AddHandler m_EditPercentageByWizardCommand.WizardFinished, AddressOf WizardFinished
            End If
            Return m_EditPercentageByWizardCommand
        End Get
    End Property

    ''' <summary>
    ''' Copies the expression from DataRow into the field, so the wizard's result is read back from
    ''' the row.
    ''' </summary>
    Private Sub WizardFinished(sender As Object, e As System.EventArgs)
        Me.ChartAggregationCustomExpressionTextFensalixField.Value = DataRow.ChartAggregationCustomExpressionText
    End Sub
#End Region

    Private Sub SetGaugeArrangementOptions()

        ' An indicator gauge cannot share another gauge's scale, so the scale option is only
        ' allowed for other gauge types.
        Dim okToAllowSameScale As Boolean = Not (DataRow.ChartColumnGaugeTypeID.HasValue AndAlso DataRow.ChartColumnGaugeTypeID.Value = ChartColumnGaugeType.Indicator)    'NO additional scale for indicators

        If CCCRDLLibrary.IsGauge(ReportRow.ChartTypeID) Then

            ' Takes the report's columns with a non-zero aggregation, ordered by column order.
            ' This reads MyReportDataset directly, not the DataSet fallback used by ReportRow, so
            ' gauge charts need it set.
            Dim FirstStatColumnsWithAggregation = From rc In MyReportDataset.Columns Where rc.ChartAggregationTypeID <> 0
                                                  Order By rc.ReportColumnOrder Select rc
            'The first Stat with aggregation can ONLY be a separate gauge - the next and beyond may go on a previous gauge
            If FirstStatColumnsWithAggregation.Count <= 1 OrElse FirstStatColumnsWithAggregation.First.ReportColumnID = DataRow.ReportColumnID Then
                ' For example, if columns A (order 1, Sum) and B (order 2, Sum) are aggregated, A
                ' is forced to a separate gauge and B may choose a sub gauge or a shared scale. A
                ' lone aggregated column is always separate.
                optGaugeSeparateGauge.Checked = True
                ' The row is written only when its value differs, so a row that is already correct
                ' is not touched.
                If DataRow.GaugeArrangement <> GaugeArrangement.SeparateGauge Then DataRow.GaugeArrangement = GaugeArrangement.SeparateGauge
                optGaugeSubGauge.Enabled = False
                optGaugeScale.Enabled = False
                Exit Sub
            End If
        End If

        'Only Gauges use the sub gauge option
        optGaugeSubGauge.Enabled = True
        ' Reached by non-gauge charts and by any aggregated gauge column after the first.
        optGaugeScale.Enabled = okToAllowSameScale
    End Sub

    '------------------------------------------------------------------
    Private Sub InferGaugeOptions(ByVal Row As FENSALIX_Report_ColumnRow)

        ' These start and sweep pairs must match the presets in
        ' grpRadialGaugeShape_BindableValueChanged. For example, start 90 and sweep 180 ticks
        ' opt180, while any unlisted pair such as 45 and 270 falls to optCustom.
        If Row.GaugeStartAngle = 20 AndAlso Row.GaugeSweepAngle = 320 Then
            opt360.Checked = True
        ElseIf Row.GaugeStartAngle = 90 AndAlso Row.GaugeSweepAngle = 180 Then
            opt180.Checked = True
        ElseIf Row.GaugeStartAngle = 90 AndAlso Row.GaugeSweepAngle = 90 Then
            opt90NW.Checked = True
        ElseIf Row.GaugeStartAngle = 180 AndAlso Row.GaugeSweepAngle = 90 Then
            opt90NE.Checked = True
        Else
            optCustom.Checked = True
        End If

        ' An aspect ratio of 4 means horizontal and 0.5 means vertical, matching
        ' grpLinearGaugeShape_BindableValueChanged. Any other ratio counts as custom.
        If Row.GaugeAspectRatio = 4 Then
            optLinearHorizontal.Checked = True
        ElseIf Row.GaugeAspectRatio = 0.5 Then
            optLinearVertical.Checked = True
        Else
            optLinearCustom.Checked = True
        End If

    End Sub

    '------------------------------------------------------------------
    Private Sub cboChartAxis_ValueChanged(ByVal sender As System.Object, ByVal e As EventArgs) Handles cboChartAxis.ValueChanged

        ' The settings panel is refreshed before the not-in-list check, because SetupSettingsPanel
        ' itself hides the panels in that case.
        SetupSettingsPanel()

        If IsInitialisingFormForDataRow = False AndAlso cboChartAxis.NotInList Then
            'Editing fields when the ValueMember isnt in the list. Dont do any more until we have been filled in again...
            Exit Sub
        End If

        ' Starts from the row's suggested aggregation. While the form is initialising, an
        ' aggregation already stored on the row takes precedence, so existing settings survive
        ' loading.
        Dim SuggestedChartAggregationType = FENSALIX_Report_ColumnDataTable.GetSuggestedChartAggregationType(DataRow)
        Dim ExistingChartAggregationType As AggregateFunction?

        If IsInitialisingFormForDataRow Then
            ExistingChartAggregationType = DataRow.ChartAggregationTypeID

            If ExistingChartAggregationType.HasValue Then
                SuggestedChartAggregationType = DataRow.ChartAggregationTypeID
            End If
        End If

        Select Case cboChartAxis.Value
            ' An X-axis column is grouped, not aggregated: its aggregation is fixed at None,
            ' hidden and read-only, and the list is reloaded to include None.
            Case ChartAxis.X
                fldChartAggregationTypeID.Visible = False
                fldChartAggregationTypeID.IsRequiredFieldOverride = False
                fldChartAggregationTypeID.IsReadOnlyOverride = True
                LoadChartAggregationTypeCombo(True)
                fldChartAggregationTypeID.Value = CType(AggregateFunction.None, Byte)
                DataRow.ChartAggregationTypeID = AggregateFunction.None
                ' Including the column by default is forced only for a user change, never while
                ' loading an existing row.
                If Not IsInitialisingFormForDataRow Then
                    fldIncludeByDefault.Value = True
                    DataRow.IncludeInChartByDefault = True
                End If

            Case ChartAxis.Y
                fldChartAggregationTypeID.Visible = True
                fldChartAggregationTypeID.IsRequiredFieldOverride = True
                fldChartAggregationTypeID.IsReadOnlyOverride = False
                LoadChartAggregationTypeCombo(False)

                'Make sure that we refresh the combo just in case one of its binding values got changed in the change event
                fldChartAggregationTypeID.Refresh()

                'Only want to default this value in if it is currently empty - otherwise let it remain as is!
                If FENSALIXBlankLibrary.IsBlank(fldChartAggregationTypeID.Value) OrElse CType(fldChartAggregationTypeID.Value, Byte) = 0 Then
                    If SuggestedChartAggregationType Is Nothing OrElse SuggestedChartAggregationType.Value = AggregateFunction.None Then
                        fldChartAggregationTypeID.Value = CType(AggregateFunction.Sum, Byte)
                        DataRow.ChartAggregationTypeID = AggregateFunction.Sum
                    Else
                        fldChartAggregationTypeID.Value = CType(SuggestedChartAggregationType.Value, Byte)
                        DataRow.ChartAggregationTypeID = SuggestedChartAggregationType
                    End If
                End If
                ' A blank frame shape on a Y column is filled with a fixed default shape ID.
                If FENSALIXBlankLibrary.IsBlank(GaugeFrameShapeFensalixField.Value) Then
                    GaugeFrameShapeFensalixField.Value = New Guid("32F6F2A1-B077-4E06-AB1C-8FF139E85218")
                End If

                If Not IsInitialisingFormForDataRow Then
                    fldIncludeByDefault.Value = True
                    DataRow.IncludeInChartByDefault = True
                End If

            ' For None or no axis, the aggregation and the include flag are cleared on both the
            ' field and the row.
            Case Else
                fldChartAggregationTypeID.Visible = False
                fldChartAggregationTypeID.IsRequiredFieldOverride = False
                fldChartAggregationTypeID.IsReadOnlyOverride = True
                fldChartAggregationTypeID.Value = Nothing
                fldIncludeByDefault.Value = False
                DataRow.ChartAggregationTypeID = Nothing
                DataRow.IncludeInChartByDefault = False
        End Select

        ' The axis change has just altered this row's aggregation, which the arrangement rules use
        ' to decide which column is first.
        SetGaugeArrangementOptions()

        If Not IsInitialisingFormForDataRow Then HasUserEditedData = True
    End Sub

    Private Sub cboReport_ValueChanged(ByVal sender As System.Object, ByVal e As EventArgs)
        ' Marks the form as edited only for changes made outside initialisation.
        If Not IsInitialisingFormForDataRow Then HasUserEditedData = True
    End Sub

    '------------------------------------------------------------------
    Private Sub grpRadialGaugeShape_BindableValueChanged(sender As Object, e As EventArgs) Handles grpRadialGaugeShape.BindableValueChanged
        ' The angle fields are editable only under Custom. Each preset writes a fixed start and
        ' sweep pair, while Custom keeps the current values for the user to edit.
        GaugeRadialStartAngleFensalixField.IsReadOnlyOverride = optCustom.Checked = False
        GaugeRadialSweepAngleFensalixField.IsReadOnlyOverride = optCustom.Checked = False

        If opt360.Checked Then
            GaugeRadialStartAngleFensalixField.Value = 20
            GaugeRadialSweepAngleFensalixField.Value = 320
        ElseIf opt180.Checked Then
            GaugeRadialStartAngleFensalixField.Value = 90
            GaugeRadialSweepAngleFensalixField.Value = 180
        ElseIf opt90NW.Checked Then
            GaugeRadialStartAngleFensalixField.Value = 90
            GaugeRadialSweepAngleFensalixField.Value = 90
        ElseIf opt90NE.Checked Then
            GaugeRadialStartAngleFensalixField.Value = 180
            GaugeRadialSweepAngleFensalixField.Value = 90
        End If
    End Sub

    '------------------------------------------------------------------
    Private Sub grpLinearGaugeShape_BindableValueChanged(sender As Object, e As EventArgs) Handles grpLinearGaugeShape.BindableValueChanged
        ' The ratio field is editable only under Custom. Horizontal writes 4 and vertical writes
        ' 0.5, the same values InferGaugeOptions recognises.
        GaugeAspectRatioFensalixField.IsReadOnlyOverride = optLinearCustom.Checked = False

        If optLinearHorizontal.Checked Then
            GaugeAspectRatioFensalixField.Value = 4
        ElseIf optLinearVertical.Checked Then
            GaugeAspectRatioFensalixField.Value = 0.5
        End If
    End Sub

#Region "Saving "
    '------------------------------------------------------------------
    Protected Overrides Sub OnChangesStored()
        MyBase.OnChangesStored()
        ' Raised after the base class has stored the changes.
        RaiseEvent OnChangesSaved()
    End Sub

    Protected Friend Overrides Function StoreChangesIfValid(IgnoreDataConflicts As Boolean) As FENSALIXBrokenRulesList
        Return MyBase.StoreChangesIfValid(IgnoreDataConflicts)
    End Function
#End Region

    Protected Friend Overrides Function ValidateForm() As FENSALIXBrokenRulesList

        ' Builds on the base class's rules, so everything below adds to that list.
        Dim BrokenRules As FENSALIXBrokenRulesList = MyBase.ValidateForm()

        If DataRow.ChartColumnGaugeTypeID.HasValue Then
            If DataRow.ChartColumnGaugeTypeID.Value = ChartColumnGaugeType.Indicator Then
                'Do we have some settings
                BrokenRules.AddRange(FensalixIndicatorSelectionPanel1.Validate())

                'Make sure indicator icons have been set
                If DataRow.HasIndicatorIconsSet(True) = False Then
                    ' An indicator gauge with no icons is a strict error, and the message points
                    ' to the tab that SetupIndicatorIconTabAndCheckBox shows for indicators.
                    BrokenRules.Add("Gauge Type is set to 'Indicator' but no indicator icons have been added. Please use the 'Chart Layout Indicator Icons' tab to add indicator icons", EnforcementLevel.StrictEnforcement)
                End If
            End If
        End If

        ' The chart axis is always required.
        FENSALIXValidationLibrary.ValidateNotBlank(cboChartAxis.Value, _
        "Chart Axis", EnforcementLevel.StrictEnforcement, BrokenRules)

        ' The aggregation is checked only when everything so far is valid, so a missing axis
        ' yields one message rather than two related ones.
        If BrokenRules.IsAllValid Then
            If cboChartAxis.Value = ChartAxis.Y Then
                FENSALIXValidationLibrary.ValidateNotBlank(fldChartAggregationTypeID.Value, fldChartAggregationTypeID.GetCaption, EnforcementLevel.StrictEnforcement, BrokenRules)
            End If
        End If
        ' Uses the same MyReportDataset-then-DataSet fallback as ReportRow to reach the data
        ' source definition.
        BrokenRules.AppendRules(Me.DataRow.Table.ValidateReportColumnChartOptions(If(Me.MyReportDataset, Me.DataSet).DataSourceDefinition, Me.DataRow))

        If DataRow.ReportAllocatedSubReportID.HasValue Then
            ' For a linked sub report, the charts are validated against the sub report's
            ' SubReportID with the default database connection of the report dataset. If no
            ' allocated row matches, the linked checks are skipped.
            Dim allocatedSubReportRow = MyReportDataset.AllocatedSubReports.FindByReportAllocatedSubReportID(DataRow.ReportAllocatedSubReportID.Value)

            If allocatedSubReportRow IsNot Nothing Then
                Dim parentReportID As Guid = allocatedSubReportRow.SubReportID.GetValueOrDefault
                Dim dbConnectInfo As FENSALIXDatabaseConnectInfo = FENSALIXDatabaseConnectInfoList.FindDatabaseConnectInfoDefault(MyReportDataset, True)
                BrokenRules.AppendRules(CCCbaseReportViewerHelper.ValidateChartLinkedReportsForReport(MyReportDataset, parentReportID, dbConnectInfo))
            End If
        End If

        ' LoadChartAxisCombo leaves X out for number charts, but LoadValues can still set X from a
        ' stored None aggregation, so it is rejected here.
        If CCCRDLLibrary.IsNumberChartType(ReportRow.ChartTypeID) AndAlso cboChartAxis.Value = ChartAxis.X Then
            BrokenRules.Add("Chart Type is set to 'Number' so, Its not allow Chart Axis as 'X'. Please use axis as 'Y' or 'None'", EnforcementLevel.StrictEnforcement)
        End If

        Return BrokenRules

    End Function

    '------------------------------------------------------------------
    Protected Overridable Sub SetupSettingsPanel()

        ' While the user is typing a value that is not in the axis list, both panels are hidden
        ' until a valid value is chosen.
        If IsInitialisingFormForDataRow = False AndAlso cboChartAxis.NotInList Then
            'Editing fields when the ValueMember isnt in the list. Dont do any more until we have been filled in again...
            pnlSettings.Visible = False
            pnlCharts.Visible = False
            Exit Sub
        End If

        Dim IsGauge As Boolean = CCCRDLLibrary.IsGauge(ReportRow.ChartTypeID)

        ' For example, a gauge column on the Y axis shows the settings panel and the include flag,
        ' hides pnlCharts because it is a gauge, and hides the series-group field because that
        ' field is for X only.
        pnlSettings.Visible = cboChartAxis.Value IsNot Nothing AndAlso cboChartAxis.Value <> ChartAxis.None
        pnlCharts.Visible = IsGauge = False AndAlso cboChartAxis.Value IsNot Nothing AndAlso cboChartAxis.Value <> ChartAxis.None
        fldIncludeByDefault.Visible = cboChartAxis.Value IsNot Nothing AndAlso cboChartAxis.Value <> ChartAxis.None
        ChartDisplayAsSeriesGroupFensalixField.Visible = cboChartAxis.Value IsNot Nothing AndAlso cboChartAxis.Value = ChartAxis.X
    End Sub

    '------------------------------------------------------------------
    Protected Overridable Sub LoadValues()

        'Load the appropriate Chart Axis option
        If DataRow.ChartAggregationTypeID.HasValue = True Then
            ' Reverses what cboChartAxis_ValueChanged stores: None maps to X, any other function
            ' maps to Y, and no value maps to None.
            If DataRow.ChartAggregationTypeID.Value = AggregateFunction.None Then
                Me.cboChartAxis.Value = ChartAxis.X
            Else
                Me.cboChartAxis.Value = ChartAxis.Y
            End If

        Else
            Me.cboChartAxis.Value = ChartAxis.None
        End If

    End Sub

    ''' <summary>
    ''' Loads the chart aggregations a column can take; None (an X axis column is not aggregated)
    ''' only when IncludeNone.
    ''' </summary>
    Private Sub LoadChartAggregationTypeCombo(ByVal IncludeNone As Boolean)
        ' Pivot and CustomSQL are always left out of the list; None is left out as well unless
        ' IncludeNone is set.
        If IncludeNone Then
            fldChartAggregationTypeID.ReloadDropDownList(FENSALIXLookupFactory.GetLookupFromEnum(Of AggregateFunction)(True, "ID", AggregateFunction.Pivot, AggregateFunction.CustomSQL))
        Else
            fldChartAggregationTypeID.ReloadDropDownList(FENSALIXLookupFactory.GetLookupFromEnum(Of AggregateFunction)(True, "ID", AggregateFunction.None, AggregateFunction.Pivot, AggregateFunction.CustomSQL))
        End If
    End Sub

    '------------------------------------------------------------------
    Protected Overridable Sub LoadChartAxisCombo()

        Dim IsGauge As Boolean = CCCRDLLibrary.IsGauge(ReportRow.ChartTypeID)
        Dim IsStatistical As Boolean = CCCRDLLibrary.IsNumberChartType(ReportRow.ChartTypeID)
        Dim ChartAxisLookup As FENSALIXLookup = Nothing

        'Gauges and statistical charts get a restricted set of chart axis values
        If IsGauge OrElse IsStatistical Then
            ChartAxisLookup = FENSALIXLookupFactory.GetLookupFromEnum(Of ChartAxis)(True, "ID", ChartAxis.X)
        Else
            ChartAxisLookup = FENSALIXLookupFactory.GetLookupFromEnum(GetType(ChartAxis))
        End If

        FENSALIXLookupFieldLibrary.LoadComboBox(Me.cboChartAxis, ChartAxisLookup)

    End Sub

    Private Sub SetupDrillThrough()
        DataSet.UpdateOriginalDataSetAllocatedSubReportColumns()
    End Sub

    Private Sub ReportAllocatedSubReportIDFensalixField_FindButtonClicked(sender As Object, e As System.EventArgs) Handles ReportAllocatedSubReportIDFensalixField.FindButtonClicked
        ' Opens the sub report list as a child form. The chosen value is read back from DataRow
        ' when that form closes.
        Dim frm As FENSALIXReportBuilder_SubReportList = FENSALIXObjectFactory.CreateObject(Of FENSALIXReportBuilder_SubReportList)(Me)
        Dim allocSubReports = DataSet.AllocatedSubReports

        Dim combo = TryCast(ReportAllocatedSubReportIDFensalixField.DataControl, FENSALIXMultiColumnComboSearchable)

        If combo IsNot Nothing Then
            combo.GetSelectedRow(Of FENSALIX_Report_AllocatedSubReportRow)()
        End If

        frm.Initialise(DataSet, DataRow, False, FENSALIX_Report_AllocatedSubReportDataTable.SubReportFilterType.All)

        OpenChildForm(frm)
    End Sub

    Private Sub FENSALIXReportBuilder_ColumnProperties_ChildFormClosed(sender As Object, e As FENSALIXFormClosedEventArgs) Handles Me.ChildFormClosed
        If TypeOf (sender) Is FENSALIXReportBuilder_SubReportList Then
            ' The sub report list writes its choice onto DataRow, so the field is refreshed from
            ' the row.
            ReportAllocatedSubReportIDFensalixField.Value = DataRow.ReportAllocatedSubReportID
        End If
    End Sub

    Private Sub GaugeFrameShapeFensalixField_FindButtonClicked(sender As Object, e As EventArgs) Handles GaugeFrameShapeFensalixField.FindButtonClicked
        ' Lets the user maintain the gauge shape list that feeds this combo.
        Dim GaugeShapesList As FENSALIXReportGaugeShapesList = FENSALIXObjectFactory.CreateObject(Of FENSALIXReportGaugeShapesList)(Me)

        GaugeFrameShapeFensalixField.MaintainDataForCombo(GaugeShapesList)
    End Sub

    '------------------------------------------------------------------
    Private Sub GaugeFrameShapeFensalixField_ValueChanged(sender As Object, e As EventArgs) Handles GaugeFrameShapeFensalixField.ValueChanged
        ' Only a value typed or picked by the user copies the shape's geometry into the row.
        ' Values set in code, such as the default frame shape, leave the angles and ratio
        ' unchanged.
        If GaugeFrameShapeFensalixField.IsUserEnteringValue Then
            Dim GaugeShapeID As Guid? = FENSALIXDataTypeConverter.Convert(Of Guid?)((GaugeFrameShapeFensalixField.Value))

            If GaugeShapeID.HasValue = True Then
                Dim GaugeShapeRow As FENSALIX_Report_GaugeShapeRow = FENSALIX_Report_GaugeShapeDataTable.FindGaugeShapeRow(GaugeShapeID.Value)

                With DataRow
                    .GaugeAspectRatio = GaugeShapeRow.GaugeAspectRatio
                    .GaugeRadius = GaugeShapeRow.GaugeRadius
                    .GaugeStartAngle = GaugeShapeRow.GaugeStartAngle
                    .GaugeSweepAngle = GaugeShapeRow.GaugeSweepAngle
                    .GaugeMargin = GaugeShapeRow.GaugeMargin
                    .GaugeOffsetY = GaugeShapeRow.GaugeOffsetY
                End With

                ' Refreshing the binding makes the bound fields show the geometry just written to
                ' the row.
                Me.FENSALIX_Report_ColumnDataTableBindingSource.CurrencyManager.Refresh()

                'Set the radio buttons to the appropriate options
                InferGaugeOptions(DataRow)
            End If
        End If
    End Sub

#Region "Chart Aggregration"
    Private Sub fldChartAggregationTypeID_ValueChanged(sender As Object, e As EventArgs) Handles fldChartAggregationTypeID.ValueChanged
        SetupControls()
    End Sub
    '----------------------------------------------------------
    Public Overrides Sub SetupControls()
        MyBase.SetupControls()
        ' The value is read from the field rather than the row, so visibility follows the combo as
        ' soon as it changes.
        Dim ChartAggregationTypeID = FENSALIXDataTypeConverter.Convert(Of AggregateFunction?)(fldChartAggregationTypeID.Value)

        'Only show the custom percentage expression field if the chart aggregation type is set to percentage
        If ChartAggregationTypeID.HasValue AndAlso ChartAggregationTypeID = AggregateFunction.Percentage Then
            ChartAggregationCustomExpressionTextFensalixField.Visible = True

            btnEditPercentage.Visible = True
        Else
            ChartAggregationCustomExpressionTextFensalixField.Visible = False

            btnEditPercentage.Visible = False
        End If

    End Sub
#End Region
    '----------------------------------------------------------
    Private Sub SetupIndicatorIconTabAndCheckBox()

        ' The icon tab and its selection panel are used only by indicator gauges, and the panel is
        ' initialised only for them.
        If DataRow.ChartColumnGaugeTypeID.HasValue _
            AndAlso DataRow.ChartColumnGaugeTypeID.Value = ChartColumnGaugeType.Indicator Then
            tabIndicatorIcons.TabVisible = True

            FensalixIndicatorSelectionPanel1.Initialise(DataSet, DataRow, True)
        Else
            tabIndicatorIcons.TabVisible = False
        End If
    End Sub
    '----------------------------------------------------------
    Private Sub optGaugeType_CheckedChanged(sender As Object, e As EventArgs) Handles optGaugeTypeIndicator.CheckedChanged, optGaugeTypeLinear.CheckedChanged, optGaugeTypeRadial.CheckedChanged
        'Dont bother if form not created or if we are initialising the form for this row
        If Not Me.Created Or IsInitialisingFormForDataRow Then Return

        ' CheckedChanged fires for the button losing the check as well as the one gaining it, so
        ' only the newly checked button acts, once per switch.
        If CType(sender, FENSALIXRadioButton).Checked Then
            'Set the gauge type from the selected option

            If optGaugeTypeIndicator.Checked Then
                DataRow.ChartColumnGaugeTypeID = ChartColumnGaugeType.Indicator

            ElseIf optGaugeTypeLinear.Checked Then
                DataRow.ChartColumnGaugeTypeID = ChartColumnGaugeType.Linear

            Else
                DataRow.ChartColumnGaugeTypeID = ChartColumnGaugeType.Radial
            End If

            ' The gauge type is written to the row first because these routines read it back from
            ' DataRow.
            ShowHideOptionsForGaugeTypes()
            SetGaugeArrangementOptions()

            SetupIndicatorIconTabAndCheckBox()
        End If

    End Sub

End Class
