' Implements the chart step of the report builder wizard, where the user picks the chart type,
' palette, 3D style, legend, scale range, colours and paper template, and marks each report column
' as an X axis column, a statistical (Y) column or not included. On arrival it builds the combos,
' copies the first Report row into the controls, fills in missing defaults, assigns default
' aggregations and binds the column grid with a calculated Axis column and three custom groups.
' Each control change goes through StoreData back into that row, then SetControls enables or hides
' controls for the chart type, then PreviewReportWithDelay restarts a timer whose tick renders a
' chart-only preview. m_blnIsInitialising keeps the change handlers quiet while arrival sets
' controls in code. Forward validation collects broken rules and stores only when all are valid,
' and leaving the step normalises the per-column gauge type.
Imports System.ComponentModel
Imports System.Windows.Forms
Imports EvlaVan.TorbeRel.VallaDor

''' <summary>
''' ToolboxItem(False) keeps this control out of the Visual Studio toolbox.
''' </summary>
<ToolboxItem(False)> _
Public Class CCCReportBuilderStep_ChartLayout
    'Wizard Step for selecting the X and Y columns to include in charts and the chart layout

    Inherits CCCBaseReportBuilderWizardStep

    ''' <summary>
    ''' Template name used when the row has no template name, or when the stored name is not an item
    ''' in cboTemplate; in the first case it is also written back to the row.
    ''' </summary>
    Private m_DefaultTemplate As String = "StdA4PortraitTemplate"

    ''' <summary>
    ''' True while OnWizardArriveAtStep assigns control values, so ctl_Changed and
    ''' cboChartType_ValueChanged ignore the change events those assignments raise. It starts True
    ''' so events raised before the first arrival are ignored too, and the Finally block in
    ''' OnWizardArriveAtStep resets it to False.
    ''' </summary>
    Private m_blnIsInitialising As Boolean = True

    ''' <summary>
    ''' SetupChartPreview does nothing while this is True.
    ''' </summary>
    Private m_IsChartReloading As Boolean = False

    ''' <summary>
    ''' Candidate chart heights used by ChartOriginalHeight; the largest one that applies wins, and
    ''' m_Height_Other is also the height for non-gauge charts.
    ''' </summary>
    Private m_Height_GaugeLinear As Decimal = 2
    Private m_Height_GaugeRadial As Decimal = 4
    Private m_Height_GaugeIndicator As Decimal = 4
    Private m_Height_Other As Decimal = 10

    ''' <summary>
    ''' Default chart height used only when the report row has no ChartHeight. A non-gauge or unset
    ''' chart type gives m_Height_Other (10). For a gauge it is the maximum over columns that have
    ''' ChartAggregationTypeID set. For example, one radial column (4) and one linear column (2)
    ''' give 4, and a gauge report where no column has an aggregation gives 10.
    ''' </summary>
    Private ReadOnly Property ChartOriginalHeight() As Decimal
        Get
            Dim LargestGaugeHeight As Decimal? = Nothing

            'if NOT gauge then allow the default height
            If MyReportDefinition.ReportRow.ChartTypeID IsNot Nothing Then
                If MyReportDefinition.ReportRow.ChartTypeID = ChartType.Gauge Then
                    'allow for variable gauge heights
                    'increment for height if different types of gauge
                    'then set the height of the chart to the largest gauge size
                    For Each c As EvlaVan.TorbeRel.VallaDor.FENSALIX_Report_ColumnRow In MyReportDefinition.Columns
                        ' Columns with a null aggregation are in the "Not Included Columns" group
                        ' and do not affect the height.
                        If c.ChartAggregationTypeID Is Nothing = False Then
                            Dim GaugeHeight As Decimal
                            If c.ChartAggregationTypeID.Value <> AggregateFunction.None Then
                                If CCCRDLLibrary.IsRadialGauge(MyReportDefinition.ReportRow, c) Then
                                    GaugeHeight = m_Height_GaugeRadial
                                ElseIf CCCRDLLibrary.IsLinearGauge(MyReportDefinition.ReportRow, c) Then
                                    GaugeHeight = m_Height_GaugeLinear
                                ElseIf CCCRDLLibrary.IsIndicatorGauge(MyReportDefinition.ReportRow, c) Then
                                    GaugeHeight = m_Height_GaugeIndicator
                                Else
                                    GaugeHeight = m_Height_Other
                                End If 'Determining Height of look for Gauge
                            Else 'can be '0' = AggregateFunction.None
                                ' An X axis column gets the Other height of 10, which is the
                                ' largest of the four values, so a gauge report with any such
                                ' column ends up 10 high.
                                GaugeHeight = m_Height_Other
                            End If

                            ' The first qualifying column seeds the maximum; later columns replace
                            ' it only when strictly taller.
                            If LargestGaugeHeight Is Nothing OrElse GaugeHeight > LargestGaugeHeight.Value Then
                                LargestGaugeHeight = GaugeHeight
                            End If
                        End If 'If c.ChartAggregationTypeID Is Nothing = False Then
                    Next 'For Each c As EvlaVan.TorbeRel.VallaDor.FENSALIX_Report_ColumnRow In MyReportDefinition.Columns

                    ' No column had an aggregation set, so the gauge falls back to the general
                    ' height.
                    If LargestGaugeHeight Is Nothing Then
                        LargestGaugeHeight = m_Height_Other
                    End If
                Else
                    LargestGaugeHeight = m_Height_Other
                End If 'If MyReportDefinition.ReportRow.ChartTypeID = ChartType.Gauge Then
            Else
                LargestGaugeHeight = m_Height_Other
            End If 'If MyReportDefinition.ReportRow.ChartTypeID IsNot Nothing Then

            ' Every branch above assigns a value, so .Value cannot be read from an empty nullable
            ' here.
            Return LargestGaugeHeight.Value

        End Get
    End Property

    ''' <summary>
    ''' Counts statistical columns that will actually be drawn: the aggregation is not 0 (None), and
    ''' both IncludeInChartByDefault and ShowByDefault are 1. A result of zero is a strict
    ''' validation error and also replaces the preview with a message.
    ''' </summary>
    Private ReadOnly Property ShownByDefaultChartYAxisCount() As Integer
        Get
            'count number of aggregate style chart fields that are Not Hidden
            Return CInt(MyReportDefinition.Columns.Compute("Count(" & MyReportDefinition.Columns.CaptionColumn.ColumnName & ")", MyReportDefinition.Columns.ChartAggregationTypeIDColumn.ColumnName & " <> 0 AND " & MyReportDefinition.Columns.IncludeInChartByDefaultColumn.ColumnName & " = 1 AND " & MyReportDefinition.Columns.ShowByDefaultColumn.ColumnName & " = 1"))
        End Get
    End Property

    ''' <summary>
    ''' X axis columns are the ones whose aggregation is exactly 0 (None). When more than 11 of them
    ''' are combined with Show Data Labels, validation fails and the preview is replaced by a
    ''' message.
    ''' </summary>
    Private ReadOnly Property TotalChartXAxisCount() As Integer
        Get
            'count number of X axis chart fields
            Return CInt(MyReportDefinition.Columns.Compute("Count(" & MyReportDefinition.Columns.CaptionColumn.ColumnName & ")", MyReportDefinition.Columns.ChartAggregationTypeIDColumn.ColumnName & " = 0"))
        End Get
    End Property

    ''' <summary>
    ''' Cancelling still writes the current control values into the report row, so they stay in the
    ''' dataset.
    ''' </summary>
    Protected Overrides Sub OnWizardCancelStep(ByVal sender As Object, ByVal e As WizardArgs)

        StoreData()

    End Sub

    ''' <summary>
    ''' Copies every control value into the first row of the Report table, converting combo values
    ''' to nullable enums through CCCDataTypeConverter. It is called on cancel, after valid forward
    ''' validation, and from both change handlers. It ends by folding the single legend combo into
    ''' two boolean fields.
    ''' </summary>
    Private Sub StoreData()

        Dim PaperReportRow As CCC_ReportRow
        PaperReportRow = MyReportDefinition.Report.Item(0)

        ' Expects a template to be selected; OnWizardArriveAtStep selects one, falling back to
        ' m_DefaultTemplate, before the change handlers are allowed to call this.
        PaperReportRow.PaperReportTemplateName = cboTemplate.SelectedValue.ToString

        PaperReportRow.ChartShowAxisLabels = chkShowDataLabels.Checked
        PaperReportRow.ChartShowAxisLines = chkShowAxisLines.Checked
        PaperReportRow.ChartShowBorders = chkShowBorders.Checked
        PaperReportRow.ChartTypeID = CCCDataTypeConverter.Convert(Of ChartType?)(cboChartType.Value)
        PaperReportRow.ChartPaletteID = CCCDataTypeConverter.Convert(Of ChartPalette?)(cboChartPalette.SelectedValue)
        PaperReportRow.Chart3DOptions = CCCDataTypeConverter.Convert(Of Chart3DOptions?)(cboChart3DOptions.SelectedValue)
        PaperReportRow.ChartHeight = ChartHeightUpDown.Value
        ' The range boxes hold a boxed Decimal or Nothing. SetControls sets them to Nothing for
        ' chart types without a scale, which stores null here.
        PaperReportRow.ScaleRangeMaximumValue = DirectCast(txtMaxRange.Value, Decimal?)
        PaperReportRow.ScaleRangeMinimumValue = DirectCast(txtMinRange.Value, Decimal?)
        PaperReportRow.ChartBackColour = clrBackColour.Value
        PaperReportRow.GaugeFrameColour = clrFrameColour.Value
        PaperReportRow.ChartScaleColour = clrScaleColour.Value

        SaveShowLegendOptions()
    End Sub

    ''' <summary>
    ''' Sets the initialising guard, clears a stale custom paper layout, sizes the viewer around the
    ''' notes button, and loads and defaults the row values into the controls. It then assigns
    ''' default statistical columns, builds the grid, applies chart-type rules and, unless the
    ''' wizard is only passing through, schedules a preview.
    ''' </summary>
    Protected Overrides Sub OnWizardArriveAtStep(ByVal sender As Object, ByVal e As WizardArgs)

        SplitContainerChart.SplitterWidth = 1

        m_blnIsInitialising = True

        'clear chart properties if recall into the Wizard
        If MyReportDefinition.ReportRow.IsPaper.GetValueOrDefault = False Then
            ' Only chart reports that are not paper reports lose their PaperLayoutCustom; paper
            ' reports keep theirs.
            If MyReportDefinition.ReportRow.IsChart.GetValueOrDefault = True Then
                If Len(MyReportDefinition.ReportRow.PaperLayoutCustom) > 0 Then
                    MyReportDefinition.ReportRow.PaperLayoutCustom = Nothing
                End If
            End If
        End If
        'Check to see if RestrictedReportBuilder is disabled
        If CCCFeatures.RestrictedReportBuilder = False Then
            ' This check reads .Value rather than GetValueOrDefault, so IsPaper and IsChart must
            ' both be set when RestrictedReportBuilder is off.
            If MyReportDefinition.ReportRow.IsPaper.Value = False AndAlso MyReportDefinition.ReportRow.IsChart.Value = True Then
                btnPaperNotes.Visible = True
                ' With the notes button visible, the viewer ends one unit above it; with it
                ' hidden, the viewer extends to the button's bottom edge and takes its space.
                ChartViewer.Height = btnPaperNotes.Top - ChartViewer.Top - 1
            Else
                btnPaperNotes.Visible = False
                ChartViewer.Height = btnPaperNotes.Bottom - ChartViewer.Top
            End If
        Else
            btnPaperNotes.Visible = False
            ChartViewer.Height = btnPaperNotes.Bottom - ChartViewer.Top
        End If

        Try
            ' Stops any pending preview tick so it cannot render while the controls are being
            ' reloaded.
            TimerPreviewReportDelay.Enabled = False

            Dim thisPaperRow As CCC_ReportRow
            thisPaperRow = MyReportDefinition.Report.Item(0)
            'initialise layout combos
            InitialiseComboLayouts()
            ' Builds the legend items and selects the one matching the row's ChartShowLegend and
            ' ChartShowLegendDashBoard flags.
            InitialiseShowLegendCombo()

            chkShowDataLabels.Checked = thisPaperRow.ChartShowAxisLabels.GetValueOrDefault
            chkShowAxisLines.Checked = thisPaperRow.ChartShowAxisLines.GetValueOrDefault
            chkShowBorders.Checked = thisPaperRow.ChartShowBorders.GetValueOrDefault

            ' Missing values are written back into the row, not only into the controls, so the row
            ' is complete even if the user changes nothing.
            If thisPaperRow.ChartTypeID Is Nothing Then thisPaperRow.ChartTypeID = ChartType.ColumnPlain
            If thisPaperRow.ChartPaletteID Is Nothing Then thisPaperRow.ChartPaletteID = ChartPalette.DefaultPalette
            If thisPaperRow.Chart3DOptions Is Nothing Then thisPaperRow.Chart3DOptions = Chart3DOptions.None
            ' A stored height is kept as it is; ChartOriginalHeight only supplies the value when
            ' the row has none, so later changes to gauge columns do not resize an existing chart.
            If thisPaperRow.ChartHeight Is Nothing Then thisPaperRow.ChartHeight = ChartOriginalHeight
            ChartHeightUpDown.Value = thisPaperRow.ChartHeight.Value
            ' The range boxes are only set when the row has values; otherwise they keep whatever
            ' they already show.
            If thisPaperRow.ScaleRangeMaximumValue IsNot Nothing Then txtMaxRange.Value = thisPaperRow.ScaleRangeMaximumValue.GetValueOrDefault
            If thisPaperRow.ScaleRangeMinimumValue IsNot Nothing Then txtMinRange.Value = thisPaperRow.ScaleRangeMinimumValue.GetValueOrDefault

            cboChartType.Value = thisPaperRow.ChartTypeID
            cboChartType.Refresh()
            cboChartPalette.SelectedValue = thisPaperRow.ChartPaletteID
            cboChart3DOptions.SelectedValue = thisPaperRow.Chart3DOptions

            clrBackColour.Value = thisPaperRow.ChartBackColour
            clrFrameColour.Value = thisPaperRow.GaugeFrameColour
            clrScaleColour.Value = thisPaperRow.ChartScaleColour

            ' A stored name that is not in the list leaves SelectedItem as Nothing, so the default
            ' is selected instead; the row keeps the unknown name until StoreData writes the
            ' combo's value.
            If Len(thisPaperRow.PaperReportTemplateName) > 0 Then
                cboTemplate.SelectedValue = thisPaperRow.PaperReportTemplateName

                If cboTemplate.SelectedItem Is Nothing Then
                    cboTemplate.SelectedValue = m_DefaultTemplate
                End If
            Else
                thisPaperRow.PaperReportTemplateName = m_DefaultTemplate
                cboTemplate.SelectedValue = m_DefaultTemplate
            End If

            thisPaperRow = Nothing

            'Initialise grid data , selected columns, sort directions etc.
            SetDefaultStatColumns()

            SetupGrids()

            ' cboChartType.Value is the Byte ChartTypeID column from the table built in
            ' InitialiseComboLayouts, hence CByte before the enum cast. False keeps the legend
            ' combo that was just loaded.
            SetControls(CType(CByte(cboChartType.Value), ChartType), False)

            ' When the wizard only passes through this step, no preview is rendered.
            If e.IsPassingThrough = False Then
                PreviewReportWithDelay()
            End If

        Catch ex As Exception
            Throw
        Finally
            ' The guard is cleared even if loading fails, so later user edits are still stored.
            m_blnIsInitialising = False
        End Try

    End Sub

    ''' <summary>
    ''' Only forward navigation validates; going back leaves the data unchecked. All rules are
    ''' collected into e.BrokenRules, and the data is stored only when the list is all valid.
    ''' </summary>
    Protected Overrides Sub OnWizardValidateStep(ByVal sender As Object, ByVal e As WizardArgs)

        If e.Direction = NavigationDirection.Forward Then

            'PaperOrChartReport
            Dim blnIsGauge As Boolean
            ' Gauge captions are also allowed to start with "=", so the chart kind is worked out
            ' once before the caption loop.
            blnIsGauge = CCCRDLLibrary.IsGauge(MyReportDefinition.ReportRow.ChartTypeID)

            e.BrokenRules.AppendRules(MyReportDefinition.ValidateGaugeArrangementSettings) 'gauge arrangement settings
            e.BrokenRules.AppendRules(MyReportDefinition.ValidateNumberArrangementSettings) 'number arrangement settings

            If ShownByDefaultChartYAxisCount = 0 Then
                e.BrokenRules.Add("At least one 'Chart Statistical Column' must be defined as Include by Default in the chart as well as the report column being defined as Show By Default", EnforcementLevel.StrictEnforcement)
            End If

            ' The same limit as in SetupChartPreview: more than 11 X axis columns cannot show axis
            ' data labels.
            If TotalChartXAxisCount > 11 AndAlso chkShowDataLabels.Checked = True Then
                e.BrokenRules.Add("Chart must be valid and able to render", EnforcementLevel.StrictEnforcement)
            End If

            With MyReportDefinition
                ' Clears errors from a previous attempt before each row is validated again.
                .Columns.ClearValidationErrors(True)

                ' Select() with no filter returns only the current rows, so deleted columns are
                ' not validated here.
                For Each Row As CCC_Report_ColumnRow In .Columns.Select()
                    Dim Rules As New CCCBrokenRulesList
                    Rules = .Columns.ValidateReportColumnChartOptions(.GetDataSourceDefinition(), Row)

                    If Rules.IsAllValid = False Then
                        For Each BrokenRule As CCCBrokenRule In Rules
                            e.BrokenRules.Add(BrokenRule)
                        Next
                    End If
                Next Row
            End With

            ' Adds a warning for each pair of columns whose captions collide after cleaning.
            Call ValidateChartCaptionsDoNotMatchCaptionsAndChartCaptionsAreUnique(MyReportDefinition.Columns, e.BrokenRules)


            ' Only a non-empty ChartCaption is checked. Non-gauge captions must start with a
            ' letter, and gauge captions may also start with "=". Both cases are warnings.
            For Each c As EvlaVan.TorbeRel.VallaDor.FENSALIX_Report_ColumnRow In MyReportDefinition.Columns
                If blnIsGauge = False Then
                    'check nothing silly in the ChartCaption if assigned
                    'only care if there is chart caption - if not won't be used in any recordset
                    If Len(c.ChartCaption) > 0 Then
                        If CCCGeneralRegExLibrary.StartsWithLetterRegEx.IsMatch(c.ChartCaption) = False Then
                            e.BrokenRules.Add("Invalid chart caption '" & c.ChartCaption & "'. Chart captions must start with a letter", EnforcementLevel.WarningEnforcement)
                        End If
                    End If
                Else
                    'check nothing silly in the ChartCaption if assigned
                    'only care if there is chart caption - if not won't be used in any recordset
                    If Len(c.ChartCaption) > 0 Then
                        If c.ChartCaption.StartsWith("=") OrElse CCCGeneralRegExLibrary.StartsWithLetterRegEx.IsMatch(c.ChartCaption) Then
                            'do nothing - gauge can have help or IndRel
                        Else
                            e.BrokenRules.Add("Invalid chart caption '" & c.ChartCaption & "'. Gauge chart captions must start with a letter", EnforcementLevel.WarningEnforcement)
                        End If
                    End If
                End If 'If blnIsGauge = False Then
            Next 'For Each c As EvlaVan.TorbeRel.VallaDor.FENSALIX_Report_ColumnRow In MyReportDefinition.Columns

            'Setting Values on DrillThroughParameter Fields
            e.BrokenRules.AddRange(CCCRDLChart.ValidateWriteDrillThroughParameters(MyReportDefinition))

            ' Storing only on a fully valid list means a failed forward move leaves the row with
            ' whatever the change handlers last stored.
            If e.BrokenRules.IsAllValid = True Then
                Call StoreData()
            End If

        End If
    End Sub

    ''' <summary>
    ''' Compares each unordered pair of columns once, because j starts at i + 1. For example, four
    ''' columns give six pairs: 0-1, 0-2, 0-3, 1-2, 1-3, 2-3. Pairs with a deleted row are skipped.
    ''' A Nothing or empty sequence adds no rules.
    ''' </summary>
    Private Sub ValidateChartCaptionsDoNotMatchCaptionsAndChartCaptionsAreUnique(ReportColumns As IEnumerable(Of CCC_Report_ColumnRow), Rules As CCCBrokenRulesList)
        'Check that the non-chart captions
        If ReportColumns IsNot Nothing Then
            'Cycle thru each report column against every-other report column
            For i As Integer = 0 To ReportColumns.Count() - 1
                For j As Integer = i + 1 To ReportColumns.Count() - 1
                    Dim ReportRow1 As CCC_Report_ColumnRow = ReportColumns.ElementAtOrDefault(i)
                    Dim ReportRow2 As CCC_Report_ColumnRow = ReportColumns.ElementAtOrDefault(j)

                    If ReportRow1.RowState <> DataRowState.Deleted AndAlso ReportRow2.RowState <> DataRowState.Deleted AndAlso ReportRow1 IsNot ReportRow2 Then
                        ValidateReportCaptionAndChartCaptionAreNotTheSame(ReportRow1, ReportRow2, Rules)
                    End If
                Next
            Next
        End If
    End Sub

    ''' <summary>
    ''' Each caption is passed through CleanColumnName before a case-insensitive comparison, so
    ''' captions that differ only in what cleaning changes count as equal. Cases are tried in order:
    ''' row 1 chart caption against row 2 caption, then row 2 chart caption against row 1 caption,
    ''' then the two chart caption against each other. A pair therefore yields at most one warning.
    ''' A column's own caption is never compared with its own chart caption.
    ''' </summary>
    Private Sub ValidateReportCaptionAndChartCaptionAreNotTheSame(ReportRow1 As CCC_Report_ColumnRow, ReportRow2 As CCC_Report_ColumnRow, Rules As CCCBrokenRulesList)
        'Purpose: Purpose is to compare Report Column Whose Captions and ChartCaptions are to be checked as not matching a caption or
        'chart caption in another column

        'Basic Checks
        CCCCheck.CheckNotNothing(ReportRow1, "ReportRow1")
        CCCCheck.CheckNotNothing(ReportRow2, "ReportRow2")
        CCCCheck.CheckNotNothing(Rules, "Rules")

        'Declarations
        Dim BrokenRuleString As String = Nothing

        Dim R1ChartCaption As String = ReportRow1.ChartCaption
        ' Len of Nothing is 0, so null captions stay Nothing and are not cleaned.
        If Len(R1ChartCaption) > 0 Then
            R1ChartCaption = CCCRDLLibrary.CleanColumnName(R1ChartCaption)
        End If

        Dim R1Caption As String = ReportRow1.Caption
        If Len(R1Caption) > 0 Then
            R1Caption = CCCRDLLibrary.CleanColumnName(R1Caption)
        End If

        Dim R2ChartCaption As String = ReportRow2.ChartCaption
        If Len(R2ChartCaption) > 0 Then
            R2ChartCaption = CCCRDLLibrary.CleanColumnName(R2ChartCaption)
        End If

        Dim R2Caption As String = ReportRow2.Caption
        If Len(R2Caption) > 0 Then
            R2Caption = CCCRDLLibrary.CleanColumnName(R2Caption)
        End If

        Dim DisplayR1ChartCaption As String = Nothing
        Dim DisplayR2ChartCaption As String = Nothing

        'Checks
        If Len(R1ChartCaption) > 0 AndAlso String.Equals(R1ChartCaption, R2Caption, StringComparison.OrdinalIgnoreCase) Then
            ' The message shows the cleaned caption, while the Display variables keep the raw
            ' texts so the note can show what the user actually typed.
            BrokenRuleString = "The Chart Column Caption '" & R1ChartCaption & "' is the same as a Report Column caption as defined on the Columns step."
            DisplayR1ChartCaption = ReportRow1.ChartCaption
            DisplayR2ChartCaption = ReportRow2.Caption
        ElseIf Len(R2ChartCaption) > 0 AndAlso String.Equals(R1Caption, R2ChartCaption, StringComparison.OrdinalIgnoreCase) Then
            BrokenRuleString = "The Chart Column Caption '" & R2ChartCaption & "' is the same as a Report Column caption as defined on the Columns step."
            DisplayR1ChartCaption = ReportRow2.ChartCaption
            DisplayR2ChartCaption = ReportRow1.Caption
        ElseIf Len(R1ChartCaption) > 0 AndAlso Len(R2ChartCaption) > 0 AndAlso String.Equals(R1ChartCaption, R2ChartCaption, StringComparison.OrdinalIgnoreCase) Then
            BrokenRuleString = "The Chart Column Caption '" & R1ChartCaption & "' is not unique in this report. Chart Column Captions can only appear once in a given report."
            DisplayR1ChartCaption = ReportRow1.ChartCaption
            DisplayR2ChartCaption = ReportRow2.ChartCaption
        End If

        If Len(BrokenRuleString) > 0 Then
            BrokenRuleString &= vbCrLf & vbCrLf & "Note: Column Captions are formatted before use, so they may not look exactly the same but are in fact formatted to be the same"
            BrokenRuleString &= vbCrLf & "In this case the two captions that were considered the same are '" & DisplayR1ChartCaption & "' and '" & DisplayR2ChartCaption & "'"

            ' Adjusts the wording of the text to suit the wizard type before it is added.
            BrokenRuleString = MyWizard.SetTextBasedOnWizardTypeFromText(BrokenRuleString)

            ' Caption clashes are warnings, not strict errors.
            Rules.Add(BrokenRuleString, EnforcementLevel.WarningEnforcement)
        End If
    End Sub

    ''' <summary>
    ''' Cancels any pending preview, then normalises ChartColumnGaugeTypeID on every column.
    ''' Non-gauge reports have it cleared to null. Gauge reports have null values set to Linear, and
    ''' values already set are kept. The subreport flag is then refreshed before the base step runs.
    ''' </summary>
    Protected Overrides Sub OnWizardLeaveStep(ByVal sender As Object, ByVal e As CancelWizardArgs)

        TimerPreviewReportDelay.Enabled = False

        If CCCRDLLibrary.IsGauge(MyReportDefinition.ReportRow.ChartTypeID) = False Then
            'set all gauge settings used in charts to default to NULL
            ' ========================
            ' ChartColumnGaugeTypeID
            ' ========================
            'Forceably Set to NULL for Non Gauge based Reports
            For Each c As EvlaVan.TorbeRel.VallaDor.FENSALIX_Report_ColumnRow In MyReportDefinition.Columns
                ' Clears the value whether or not it was set, so a report switched away from gauge
                ' keeps no gauge types.
                c.ChartColumnGaugeTypeID = Nothing
            Next
        Else
            'Set all null entries to "Default"/"Auto" ChartColumnGaugeTypeID
            For Each c As EvlaVan.TorbeRel.VallaDor.FENSALIX_Report_ColumnRow In MyReportDefinition.Columns
                If c.ChartColumnGaugeTypeID Is Nothing Then
                    ' Linear is the value used when a gauge column has no gauge type chosen.
                    c.ChartColumnGaugeTypeID = ChartColumnGaugeType.Linear
                End If
            Next
        End If

        MyReportDefinition.UpdateIncludesSubreport()
        MyBase.OnWizardLeaveStep(sender, e)

    End Sub

    ''' <summary>
    ''' Shared handler for every setting except the chart type. Outside initialisation it stores all
    ''' values, re-applies the chart-type rules without rebuilding the legend items, and schedules a
    ''' preview. SetControls can itself change chkShowAxisLines and the range boxes, which raises
    ''' this handler again; restarting the timer lets these repeated requests end in a single
    ''' preview.
    ''' </summary>
    Private Sub ctl_Changed(ByVal sender As Object, ByVal e As EventArgs) Handles cboChartPalette.SelectedValueChanged, cboChart3DOptions.SelectedValueChanged, cboTemplate.SelectedValueChanged, cboShowLegend.SelectedValueChanged _
        , chkShowAxisLines.CheckedChanged, chkShowBorders.CheckedChanged, chkShowDataLabels.CheckedChanged _
        , txtMaxRange.ValueChanged, txtMinRange.ValueChanged _
        , ChartHeightUpDown.ValueChanged _
        , clrBackColour.ValueChanged, clrFrameColour.ValueChanged, clrScaleColour.ValueChanged
        If m_blnIsInitialising = False Then
            'store data in Db
            Call StoreData()
            ' The type is read back from the row just written by StoreData, not from the combo.
            Call SetControls(MyReportDefinition.Report.Item(0).ChartTypeID.GetValueOrDefault, False)
            PreviewReportWithDelay()
        End If
    End Sub

    ''' <summary>
    ''' The chart type is stored first so the row holds the new type. For a gauge, every X axis
    ''' column (aggregation None) becomes not included, because gauges use only statistical columns.
    ''' SetControls is called with True because the legend items differ between gauge and non-gauge
    ''' charts.
    ''' </summary>
    Private Sub cboChartType_ValueChanged(ByVal sender As Object, ByVal e As EventArgs) Handles cboChartType.ValueChanged
        'All columns for Gauge need the Y Axis column deselected

        If m_blnIsInitialising = False Then
            StoreData()

            'check gauge options and untick the Y Axis toggle if set
            If CCCRDLLibrary.IsGauge(MyReportDefinition.Report.Item(0).ChartTypeID.GetValueOrDefault) = True Then
                'set all
                For Each c As EvlaVan.TorbeRel.VallaDor.FENSALIX_Report_ColumnRow In MyReportDefinition.Columns
                    If c.ChartAggregationTypeID Is Nothing = False Then
                        If c.ChartAggregationTypeID.Value = AggregateFunction.None Then
                            ' A null aggregation moves the row into the "Not Included Columns"
                            ' group and gives it an empty Axis value.
                            c.ChartAggregationTypeID = Nothing
                            c.IncludeInChartByDefault = False
                        End If
                    End If
                Next
            End If


            Call SetControls(MyReportDefinition.Report.Item(0).ChartTypeID.GetValueOrDefault, True)

            PreviewReportWithDelay()
        End If
    End Sub

    ''' <summary>
    ''' Applies suggested aggregations to visible, shown-by-default columns. New aggregations are
    ''' assigned only when no column yet has a statistical aggregation, while the gauge clean-up of
    ''' None columns runs every time. Overridable, so a derived step can change the defaults.
    ''' </summary>
    Protected Overridable Sub SetDefaultStatColumns()

        'This routine assigns the default stat columns and chart x and y axis columns when the Wizard is first opened for a
        'report that already had all its columns.
        'Here we have a report that has no chart columns set up but has columns assigned for the report. In this case all columns that
        'have default aggregation will be turned on.

        'Count whether any columns have ChartAggregationTypeID with value > 0
        Dim blnSetDefaultChartAxis As Boolean = (MyReportDefinition.Columns.Where(Function(Expression) Expression.ChartAggregationTypeID.HasValue AndAlso Expression.ChartAggregationTypeID.GetValueOrDefault <> AggregateFunction.None).Count = 0)

        'get the specified report columns from the data table
        Dim LimitedSetOfReportColumns As IEnumerable(Of CCC_Report_ColumnRow) = MyReportDefinition.Columns.Where(Function(Expression) Not Expression.IsHidden AndAlso Expression.ShowByDefault)

        For Each Row As CCC_Report_ColumnRow In LimitedSetOfReportColumns
            Dim SuggestedReportValue As AggregateFunction? = CCC_Report_ColumnDataTable.GetSuggestedChartAggregationType(Row)

            Dim blnCaptionIsSet As Boolean = False

            ' The chart type comes from the combo here; OnWizardArriveAtStep has already set it
            ' from the row.
            If CCCRDLLibrary.IsGauge(CType(CByte(cboChartType.Value), ChartType)) = True Then
                'assign default text only appropriate for Reports based on "General Charting" that are not explicitly of type "Chart"
                If blnSetDefaultChartAxis = True AndAlso SuggestedReportValue.GetValueOrDefault = AggregateFunction.None Then
                    Row.ChartAggregationTypeID = Nothing
                    Row.IncludeInChartByDefault = False
                Else
                    'OK so we have a field for which we can do a aggregate
                    If blnSetDefaultChartAxis = True Then
                        ' A suggestion is applied only when the column has no aggregation yet
                        ' (null or None) and the suggestion differs. For example, current null and
                        ' suggested Sum give Sum, and the caption flag is set.
                        If SuggestedReportValue.GetValueOrDefault <> Row.ChartAggregationTypeID.GetValueOrDefault AndAlso Row.ChartAggregationTypeID.GetValueOrDefault = AggregateFunction.None Then
                            Row.ChartAggregationTypeID = SuggestedReportValue
                            blnCaptionIsSet = True
                        End If
                    End If
                    ' Any X axis column left over, whether set by the user or from earlier, is
                    ' turned into not included for gauges.
                    If Row.ChartAggregationTypeID IsNot Nothing AndAlso Row.ChartAggregationTypeID.Value = AggregateFunction.None Then
                        Row.ChartAggregationTypeID = Nothing
                        Row.IncludeInChartByDefault = False
                    End If
                End If
            Else
                If blnSetDefaultChartAxis = True Then
                    ' For non-gauge charts, a None suggestion on a column with no aggregation
                    ' compares equal and leaves it untouched, so X axis columns are never assigned
                    ' automatically.
                    If SuggestedReportValue.GetValueOrDefault <> Row.ChartAggregationTypeID.GetValueOrDefault AndAlso Row.ChartAggregationTypeID.GetValueOrDefault = AggregateFunction.None Then
                        Row.ChartAggregationTypeID = SuggestedReportValue
                        blnCaptionIsSet = True
                    End If
                End If
            End If 'If IsGauge = True Then


            ' Only columns that just received an aggregation get a caption, and only in Aggregated
            ' reports; ReportTypeID must be set there. For example, Sum on the caption "Amount"
            ' gives "Sum Of Amount".
            If blnCaptionIsSet = True Then
                If Row.ChartAggregationTypeID Is Nothing = False AndAlso Row.ChartAggregationTypeID > AggregateFunction.None Then
                    If MyReportDefinition.Report.Item(0).ReportTypeID.Value = ReportType.Aggregated Then
                        Dim AggregateName As String = System.Enum.GetName(GetType(AggregateFunction), Row.ChartAggregationTypeID)
                        Row.ChartCaption = String.Format("{0} Of {1}", AggregateName, Row.Caption)
                    End If
                End If
            End If 'If blnCaptionIsSet = True Then

        Next Row

    End Sub

    ''' <summary>
    ''' Adds the calculated Axis column to the column table once; the Contains check stops it being
    ''' added again on later arrivals. It then chooses the visible and chart-specific columns, sorts
    ''' by report column order then caption, hides hidden report columns, binds the grid, fixes the
    ''' Axis column at width 60 and centred, and adds the three custom groups.
    ''' </summary>
    Private Sub SetupGrids()

        'Change Displayed Columns
        Dim tbl As CCC_Report_ColumnDataTable = MyReportDefinition.Columns

        Dim Data As CCCDataViewDataSet
        Dim hasChanged As Boolean

        With tbl.Columns
            hasChanged = False
            If .Contains(AxisColumnName) = False Then
                ' The expression column recalculates by itself whenever ChartAggregationTypeID
                ' changes, so the grid's Axis letter follows the edits.
                .Add(AxisColumnName, GetType(String), AxisColumnExpression)
                hasChanged = True
            End If

            If hasChanged = True Then
                ' Metadata is only inferred when the table's schema actually changed.
                tbl.InferMissingMetaData()
            End If
        End With

        Data = CCCDataViewDataSet.CreateDataView(tbl)

        With Data
            'Set Columns to be Visible
            .Columns.EnsureColumnsAreSelected(True, False, tbl.CaptionColumn)

            'Ensure Chart Specific Column set is Visible
            .Columns.EnsureColumnsAreSelected(True, True, tbl.ChartCaptionColumn, tbl.ChartShowDataAsLineColumn, tbl.ChartDataMarkerTypeIDColumn, tbl.ChartShowPieLabelAsPercentageColumn)

            ' The grid header reads "Include By Default" rather than the field's own caption.
            .Columns.EnsureColumnIsSelected(True, False, tbl.IncludeInChartByDefaultColumn).Caption = "Include By Default"

            'Not an actual field - add as well
            'Will use it to display for the user
            .Columns.EnsureColumnIsSelected(True, False, tbl.Columns(AxisColumnName))


            .Columns.AddAllColumns(False, False)

            'Sort details
            .SortOrders.SetColumnsSortOrder(SortDirection.Ascending, tbl.ReportColumnOrderColumn, tbl.CaptionColumn)

            'Filters
            .Filters.SetColumnFilter(tbl.IsHiddenColumn, False)

        End With 'With Data


        grdColumns.UseJanusBuiltInColumnResize = True


        grdColumns.SetDataSource(tbl, Data)

        grdColumns.DataGrid.RootTable.Columns(AxisColumnName).AllowSize = False
        grdColumns.DataGrid.RootTable.Columns(AxisColumnName).Width = 60
        grdColumns.DataGrid.RootTable.Columns(AxisColumnName).TextAlignment = Janus.Windows.GridEX.TextAlignment.Center

        'Add Standard Category
        AddCategory(tbl)

    End Sub

    Private ReadOnly Property AxisColumnName() As String
        Get
            Return "Axis"
        End Get
    End Property

    ''' <summary>
    ''' Any positive aggregation shows 'Y', 0 (None) shows 'X', and null shows NULL. These are the
    ''' same three cases that AddCategory groups by.
    ''' </summary>
    Private ReadOnly Property AxisColumnExpression() As String
        Get
            'Return reference to calculated Column
            Return "IIF(ChartAggregationTypeID IS NOT NULL, IIF(ChartAggregationTypeID > 0,  'Y' , 'X'), NULL)"
        End Get
    End Property

    ''' <summary>
    ''' Groups grid rows into three conditional groups based on ChartAggregationTypeID: equal to
    ''' None gives the X axis group, not null and not None gives the statistical group, and null
    ''' gives the not included group. Every value falls into exactly one group. If the grid layout
    ''' lacks that column, a developer warning is raised and no grouping is added.
    ''' </summary>
    Private Sub AddCategory(ByVal tbl As CCC_Report_ColumnDataTable)
        Dim grd As Janus.Windows.GridEX.GridEXTable = grdColumns.DataGrid.RootTable


        'Ok Lets Add Our Custom Groups
        Dim gridCustomGroup As Janus.Windows.GridEX.GridEXColumn = grd.Columns(tbl.ChartAggregationTypeIDColumn.ColumnName)

        If gridCustomGroup Is Nothing Then
            CCCCheck.DeveloperWarning(String.Format("'{0}' Column is not defined in the grid - the .resx file is likely not to have the column in the grid layout", tbl.ChartAggregationTypeIDColumn.ColumnName))
            Exit Sub
        End If

        Dim GridRowXAxis As New Janus.Windows.GridEX.GridEXCustomGroupRow("Chart X Axis Columns", New Janus.Windows.GridEX.GridEXFilterCondition(gridCustomGroup, Janus.Windows.GridEX.ConditionOperator.Equal, AggregateFunction.None))

        Dim GridFilterConditionForYAxis As New Janus.Windows.GridEX.GridEXFilterCondition(gridCustomGroup, Janus.Windows.GridEX.ConditionOperator.NotIsNull, Nothing)
        GridFilterConditionForYAxis.AddCondition(Janus.Windows.GridEX.LogicalOperator.And, New Janus.Windows.GridEX.GridEXFilterCondition(gridCustomGroup, Janus.Windows.GridEX.ConditionOperator.NotEqual, AggregateFunction.None))

        Dim GridRowYAxis As New Janus.Windows.GridEX.GridEXCustomGroupRow("Chart Statistical Columns", GridFilterConditionForYAxis)
        Dim GridRowNotIncluded As New Janus.Windows.GridEX.GridEXCustomGroupRow("Not Included Columns", New Janus.Windows.GridEX.GridEXFilterCondition(gridCustomGroup, Janus.Windows.GridEX.ConditionOperator.IsNull, Nothing))

        'Add Custom Group
        Dim CustomGroup As New Janus.Windows.GridEX.GridEXCustomGroup
        CustomGroup.CustomGroupType = Janus.Windows.GridEX.CustomGroupType.ConditionalGroupRows
        CustomGroup.GroupRows.Add(GridRowXAxis)
        CustomGroup.GroupRows.Add(GridRowYAxis)
        CustomGroup.GroupRows.Add(GridRowNotIncluded)

        Dim GridNewGroup As New Janus.Windows.GridEX.GridEXGroup(CustomGroup)
        grd.Groups.Add(GridNewGroup)

    End Sub

    ''' <summary>
    ''' Fills the chart type combo from a small DataTable whose displayed text is Description and
    ''' whose value is the Byte ChartTypeID. The palette items are enum names with "Palette"
    ''' removed, so DefaultPalette shows as "Default", and 3D options show their raw enum names. The
    ''' template list is loaded last.
    ''' </summary>
    Private Sub InitialiseComboLayouts()

        ' load Chart Types
        Dim tblChartTypes As New DataTable
        ' Byte is used so that cboChartType.Value unboxes cleanly through CByte in the callers.
        tblChartTypes.Columns.Add("ChartTypeID", GetType(Byte))
        tblChartTypes.Columns.Add("ChartTypeDescription", GetType(String))
        tblChartTypes.Columns.Add("imgChartType", GetType(Image))
        tblChartTypes.Columns.Add("ChartSubTypeDescription", GetType(String))
        tblChartTypes.Columns.Add("Description", GetType(String))

        tblChartTypes.Rows.Add(ChartType.Gauge, "Gauge", My.Resources.GaugeRadial, "Gauge", "Gauge")
        tblChartTypes.Rows.Add(ChartType.Number, "Number", My.Resources.ChartTypeNumber, "Number", "Number")
        tblChartTypes.Rows.Add(ChartType.AreaPlain, "Area", My.Resources.ChartTypeAreaPlain, "Plain", "Area - Plain")
        tblChartTypes.Rows.Add(ChartType.AreaStacked, "Area", My.Resources.ChartTypeAreaStacked, "Stacked", "Area - Stacked")
        tblChartTypes.Rows.Add(ChartType.BarPercentStacked, "Bar", My.Resources.ChartTypeBarPercentStacked, "100% Stacked", "Bar - 100% Stacked")
        tblChartTypes.Rows.Add(ChartType.BarPlain, "Bar", My.Resources.ChartTypeBarPlain, "Plain", "Bar - Plain")
        tblChartTypes.Rows.Add(ChartType.BarStacked, "Bar", My.Resources.ChartTypeBarStacked, "Stacked", "Bar - Stacked")

        tblChartTypes.Rows.Add(ChartType.ColumnPercentStacked, "Column", My.Resources.ChartTypeColumnPercentStacked, "100% Stacked", "Column - 100% Stacked")
        tblChartTypes.Rows.Add(ChartType.ColumnPlain, "Column", My.Resources.ChartTypeColumnPlain, "Plain", "Column - Plain")
        tblChartTypes.Rows.Add(ChartType.ColumnStacked, "Column", My.Resources.ChartTypeColumnStacked, "Stacked", "Column - Stacked")

        tblChartTypes.Rows.Add(ChartType.DoughnutExploded, "Doughnut", My.Resources.ChartTypeDoughnutExploded, "Exploded", "Doughnut - Exploded")
        tblChartTypes.Rows.Add(ChartType.DoughnutPlain, "Doughnut", My.Resources.ChartTypeDoughnutPlain, "Plain", "Doughnut - Plain")

        tblChartTypes.Rows.Add(ChartType.LinePlain, "Line", My.Resources.ChartTypeLinePlain, "Plain", "Line - Plain")
        tblChartTypes.Rows.Add(ChartType.LineSmooth, "Line", My.Resources.ChartTypeLineSmooth, "Smooth", "Line - Smooth")
        tblChartTypes.Rows.Add(ChartType.PieExploded, "Pie", My.Resources.ChartTypePieExploded, "Exploded", "Pie - Exploded")
        tblChartTypes.Rows.Add(ChartType.PiePlain, "Pie", My.Resources.ChartTypePiePlain, "Plain", "Pie - Plain")

        tblChartTypes.Rows.Add(ChartType.ScatterPlain, "Scatter", My.Resources.ChartTypeScatterPlain, "Plain", "Scatter - Plain")
        tblChartTypes.Rows.Add(ChartType.BubblePlain, "Scatter", My.Resources.ChartTypeBubblePlain, "Bubble", "Scatter - Bubble")

        cboChartType.DisplayMember = "Description"
        cboChartType.ValueMember = "ChartTypeID"
        cboChartType.DataSource = tblChartTypes

        ' Load Chart Palettes
        cboChartPalette.Items.Clear()
        For Each ItemEnumValue As ChartPalette In System.Enum.GetValues(GetType(ChartPalette))
            cboChartPalette.Items.Add(Replace(System.Enum.GetName(GetType(ChartPalette), ItemEnumValue), "Palette", ""), ItemEnumValue)
        Next

        ' Load Chart 3D Options
        cboChart3DOptions.Items.Clear()
        For Each ItemEnumValue As Chart3DOptions In System.Enum.GetValues(GetType(Chart3DOptions))
            cboChart3DOptions.Items.Add(System.Enum.GetName(GetType(Chart3DOptions), ItemEnumValue), ItemEnumValue)
        Next

        ' Load Template combo
        InitialiseLayoutDropDownList()

    End Sub
    ''' <summary>
    ''' Dashboard legend choices are offered only when the report has the dashboard option and the
    ''' chart type in the row is not a gauge.
    ''' </summary>
    Private ReadOnly Property ShowShowLegendComboShowDashboardOptions() As Boolean
        Get
            'if Report is "Dashboard enabled"
            'and chart type selected for report is not a "Gauge Chart" then enable Dashboard options
            If MyReportDefinition.IsDashboardOptionEnabled = True Then
                If CCCRDLLibrary.IsGauge(MyReportDefinition.Report.Item(0).ChartTypeID.GetValueOrDefault) = True Then
                    Return False
                End If
                Return True
            End If
            Return False
        End Get
    End Property
    ''' <summary>
    ''' Clearing the selection raises SelectedValueChanged, which can reach SaveShowLegendOptions
    ''' through StoreData; the flag stops that event from overwriting the stored legend flags with
    ''' False. The items are then rebuilt with three choices or two, and the selection is loaded
    ''' from the row.
    ''' </summary>
    Private Sub InitialiseShowLegendCombo()
        'If initialising combo then disable "SaveFunction"
        m_blnDisableStoreShowLegendValue = True
        cboShowLegend.SelectedValue = Nothing
        m_blnDisableStoreShowLegendValue = False

        cboShowLegend.Items.Clear()

        If ShowShowLegendComboShowDashboardOptions = True Then
            cboShowLegend.Items.Add("Never", ChartShowLegend.Never)
            cboShowLegend.Items.Add("Main Chart Only", ChartShowLegend.MainChartOnly)
            cboShowLegend.Items.Add("Main Chart and Dashboard", ChartShowLegend.MainChartAndDashboard)
        Else
            cboShowLegend.Items.Add("No", ChartShowLegend.Never)
            cboShowLegend.Items.Add("Yes", ChartShowLegend.MainChartOnly)
        End If
        Call LoadShowLegendOptions()
    End Sub
    ''' <summary>
    ''' Guard set only around the selection reset in InitialiseShowLegendCombo.
    ''' </summary>
    Private m_blnDisableStoreShowLegendValue As Boolean = False
    ''' <summary>
    ''' Maps the one combo value onto two row flags. MainChartAndDashboard gives True/True, but only
    ''' while dashboard options are offered. MainChartOnly gives True/False. Never, or no selection,
    ''' gives False/False. Without dashboard options, anything other than MainChartOnly gives
    ''' False/False.
    ''' </summary>
    Private Sub SaveShowLegendOptions()
        If m_blnDisableStoreShowLegendValue = False Then
            Dim thisPaperRow As CCC_ReportRow
            thisPaperRow = MyReportDefinition.Report.Item(0)
            Dim ChartShowLegendValue As ChartShowLegend? = CCCDataTypeConverter.Convert(Of ChartShowLegend?)(cboShowLegend.SelectedValue)

            If ChartShowLegendValue Is Nothing = False Then
                If ShowShowLegendComboShowDashboardOptions = True Then
                    If ChartShowLegendValue = ChartShowLegend.MainChartAndDashboard Then
                        thisPaperRow.ChartShowLegend = True
                        thisPaperRow.ChartShowLegendDashBoard = True
                    Else
                        If ChartShowLegendValue = ChartShowLegend.MainChartOnly Then
                            thisPaperRow.ChartShowLegend = True
                            thisPaperRow.ChartShowLegendDashBoard = False
                        Else
                            thisPaperRow.ChartShowLegend = False
                            thisPaperRow.ChartShowLegendDashBoard = False
                        End If
                    End If
                Else
                    If ChartShowLegendValue = ChartShowLegend.MainChartOnly Then
                        thisPaperRow.ChartShowLegend = True
                        thisPaperRow.ChartShowLegendDashBoard = False
                    Else
                        thisPaperRow.ChartShowLegend = False
                        thisPaperRow.ChartShowLegendDashBoard = False
                    End If
                End If
            Else
                thisPaperRow.ChartShowLegend = False
                thisPaperRow.ChartShowLegendDashBoard = False
            End If
        End If

    End Sub
    ''' <summary>
    ''' The reverse of SaveShowLegendOptions. For example, (False, False) selects Never, (True,
    ''' False) selects MainChartOnly, and (True, True) selects MainChartAndDashboard, or
    ''' MainChartOnly when dashboard choices are not offered. The unusual (False, True) selects
    ''' MainChartAndDashboard when offered, otherwise Never.
    ''' </summary>
    Private Sub LoadShowLegendOptions()
        Dim blnCCC_ReportDataTable_ChartShowLegend As Boolean = MyReportDefinition.Report.Item(0).ChartShowLegend.GetValueOrDefault
        Dim blnCCC_ReportDataTable_ChartShowLegendDashBoard As Boolean = MyReportDefinition.Report.Item(0).ChartShowLegendDashBoard.GetValueOrDefault

        If blnCCC_ReportDataTable_ChartShowLegend = False AndAlso blnCCC_ReportDataTable_ChartShowLegendDashBoard = False Then
            cboShowLegend.SelectedValue = ChartShowLegend.Never
        ElseIf blnCCC_ReportDataTable_ChartShowLegend = True AndAlso blnCCC_ReportDataTable_ChartShowLegendDashBoard = False Then
            cboShowLegend.SelectedValue = ChartShowLegend.MainChartOnly
        ElseIf blnCCC_ReportDataTable_ChartShowLegend = True AndAlso blnCCC_ReportDataTable_ChartShowLegendDashBoard = True Then
            If ShowShowLegendComboShowDashboardOptions = True Then
                cboShowLegend.SelectedValue = ChartShowLegend.MainChartAndDashboard
            Else
                cboShowLegend.SelectedValue = ChartShowLegend.MainChartOnly
            End If
        Else
            If ShowShowLegendComboShowDashboardOptions = True Then
                cboShowLegend.SelectedValue = ChartShowLegend.MainChartAndDashboard
            Else
                cboShowLegend.SelectedValue = ChartShowLegend.Never
            End If
        End If
    End Sub
    ''' <summary>
    ''' Overridable so a derived step can load a different template list into cboTemplate.
    ''' </summary>
    Protected Overridable Sub InitialiseLayoutDropDownList()
        Call CCCReportLibrary.LoadReportLayoutDropdownList(cboTemplate, Me)

    End Sub

    Private m_ReportViewerHelper As CCCReportViewerHelperWinForms

    ''' <summary>
    ''' Created on first use through the object factory and reused for every preview; the Disposed
    ''' handler releases it.
    ''' </summary>
    Protected Overridable ReadOnly Property ReportViewerHelper() As CCCReportViewerHelperWinForms
        Get
            If m_ReportViewerHelper Is Nothing Then
                m_ReportViewerHelper = CCCObjectFactory.CreateObject(Of CCCReportViewerHelperWinForms)()
            End If
            Return m_ReportViewerHelper
        End Get
    End Property

    ''' <summary>
    ''' Renders the preview inside a transaction scope. Number charts, zero statistical columns, or
    ''' more than 11 X axis columns with data labels all show an explanatory label instead of the
    ''' viewer. Otherwise it resets the viewer, turns off drill-through and loads only the chart
    ''' data region. Errors are rethrown only while this is the current step and are otherwise
    ''' dropped, in which case Complete is still reached.
    ''' </summary>
    Protected Overridable Sub SetupChartPreview()

        'This routine sets up the required investigative reports and generate a master report ready for the chart to be plotted

        If m_IsChartReloading = False Then

            Using Tran As CCCTransactionScope = MyReportDefinition.CreateTransactionScope
                'If we have a NUMBER charttype report then return
                If CCCRDLLibrary.IsNumberChartType(CType(CByte(cboChartType.Value), ChartType)) = True Then
                    ChartViewer.Visible = False
                    lblPreview.Visible = True
                    lblPreview.Text = "No Preview Available" & vbCrLf & vbCrLf & "Currently Number Chart type report functionlity not yet implemented."

                Else
                    'if we have no Data Series Columns defined the return w/o calling reports
                    'note: this may happen during the design phase when the user adds the chart columns first before deciding what columns to display 
                    If ShownByDefaultChartYAxisCount = 0 Then
                        ChartViewer.Visible = False
                        lblPreview.Visible = True
                        lblPreview.Text = "No Preview Available" & vbCrLf & vbCrLf & "At least one 'Chart Statistical Column' must be defined as Include by Default in the chart as well as the report column being defined as Show By Default."
                    ElseIf TotalChartXAxisCount > 11 AndAlso chkShowDataLabels.Checked = True Then

                        ChartViewer.Visible = False
                        lblPreview.Visible = True
                        lblPreview.Text = "No Preview Available" & vbCrLf & vbCrLf & "Chart is not able to render Axis Data Labels when there are more than 11 X Axis columns defined." & vbCrLf & vbCrLf & "Either un-tick the 'Show Axis Data Labels' option or edit the chart columns to reduced the number of X Axis columns"

                    Else
                        lblPreview.Visible = False
                        ChartViewer.Visible = True
                        ChartViewer.ZoomMode = Microsoft.Reporting.WinForms.ZoomMode.Percent

                        Dim Report As CCCReportDataSet = Nothing
                        Dim ReportLoader As CCCbaseReportDataLoader = Nothing

                        Try

                            ' Report refers to the report definition itself, so the loader works
                            ' on the live dataset.
                            Report = MyReportDefinition


                            With ReportViewerHelper
                                .ResetReportViewer(True)

                                'No Drill Though option
                                .AllowDrillThough = False

                                .Initialise(ChartViewer)

                                'load the master chart render report
                                'MyReportDefinition contains a report with all subreports produced
                                ReportLoader = CCCbaseReportDataLoader.CreateReportLoader(Report, True)
                                .LoadReportDefinition(Report, Nothing, Nothing, ReportLoader, RDLDataRegion.ChartOnly)
                            End With
                        Catch ex As Exception
                            If IsCurrentStep = True Then
                                Throw
                            End If
                        Finally
                            If ReportLoader IsNot Nothing Then
                                ' Runs even when loading fails, so the columns the loader added
                                ' are always taken back out of the report definition.
                                ReportLoader.EnsureColumnsAreRemovedFromReport(Report)
                            End If
                        End Try
                    End If
                End If

                ' Reached on every path that does not rethrow, including the label-only ones.
                Tran.Complete()
            End Using 'Complete Transaction
        End If
    End Sub

    ''' <summary>
    ''' Applies the rules for the chart type to the grid and the settings. Line and marker columns
    ''' show only for Column charts, the pie percentage column only for Pie and Doughnut charts, and
    ''' the Axis column is hidden for gauges. Gauges disable the palette and range boxes and point
    ''' to the column details. Charts without a scale untick and disable axis lines, and clear and
    ''' disable the range and colours. The legend items are rebuilt only on request.
    ''' </summary>
    Private Sub SetControls(SelectedChartType As ChartType, ReloadShowLegendOptions As Boolean)
        Dim col As Janus.Windows.GridEX.GridEXColumn
        col = grdColumns.DataGrid.RootTable.Columns(MyReportDefinition.Columns.ChartShowDataAsLineColumn.ColumnName)
        Select Case SelectedChartType
            Case ChartType.ColumnPlain, ChartType.ColumnStacked, ChartType.ColumnPercentStacked
                col.Visible = True
            Case Else
                col.Visible = False
        End Select

        col = grdColumns.DataGrid.RootTable.Columns(MyReportDefinition.Columns.ChartDataMarkerTypeIDColumn.ColumnName)
        Select Case SelectedChartType
            Case ChartType.ColumnPlain, ChartType.ColumnStacked, ChartType.ColumnPercentStacked
                col.Visible = True
            Case Else
                col.Visible = False
        End Select

        col = grdColumns.DataGrid.RootTable.Columns(MyReportDefinition.Columns.ChartShowPieLabelAsPercentageColumn.ColumnName)
        Select Case SelectedChartType
            Case ChartType.PiePlain, ChartType.PieExploded, ChartType.DoughnutPlain, ChartType.DoughnutExploded
                col.Visible = True
            Case Else
                col.Visible = False
        End Select

        col = grdColumns.DataGrid.RootTable.Columns(AxisColumnName)
        If CCCRDLLibrary.IsGauge(SelectedChartType) = True Then
            col.Visible = False
        Else
            col.Visible = True
        End If

        If CCCRDLLibrary.IsGauge(SelectedChartType) = True Then
            chkShowAxisLines.Enabled = True
            chkShowDataLabels.Enabled = True
            chkShowDataLabels.Text = "Show Data Labels"
            lblShowLegend.Text = "Show Captions:"

            cboChartPalette.Enabled = False
            txtMaxRange.Enabled = False
            txtMinRange.Enabled = False
            lblMaxRange.Text = "Max Value (See Column Details)"
            lblMinRange.Text = "Min Value (See Column Details)"

            clrFrameColour.Enabled = True
            lblFrameColour.Text = "Frame Colour:"
            clrBackColour.Enabled = True
        Else
            lblMaxRange.Text = "Max Value"
            lblMinRange.Text = "Min Value"

            'chart types without a scale - disable all scale settings and untick the line setting
            If CCCRDLLibrary.HasScale(SelectedChartType) = False Then
                ' Outside initialisation these changes raise ctl_Changed, which stores the cleared
                ' values in the row.
                chkShowAxisLines.Checked = False
                chkShowAxisLines.Enabled = False
                chkShowDataLabels.Enabled = True
                chkShowDataLabels.Text = "Show Data Labels"
                lblShowLegend.Text = "Show Legend:"

                cboChartPalette.Enabled = True
                txtMaxRange.Enabled = False
                txtMaxRange.Value = Nothing
                txtMinRange.Value = Nothing
                txtMinRange.Enabled = False

                clrBackColour.Enabled = False
                clrFrameColour.Enabled = False
                lblFrameColour.Text = "Alternate Back Colour:"
            Else
                chkShowAxisLines.Enabled = True
                chkShowDataLabels.Enabled = True
                chkShowDataLabels.Text = "Show Data Labels"
                lblShowLegend.Text = "Show Legend:"

                cboChartPalette.Enabled = True
                txtMaxRange.Enabled = True
                txtMinRange.Enabled = True


                clrBackColour.Enabled = True
                clrFrameColour.Enabled = True
                lblFrameColour.Text = "Alternate Back Colour:"
            End If 'If CCCRDLLibrary.HasScale(SelectedChartType) = False Then
        End If 'If CCCRDLLibrary.IsGauge(SelectedChartType) = True Then
        If ReloadShowLegendOptions = True Then
            InitialiseShowLegendCombo()
        End If

        ' Template choice follows GetTemplateIsVisible, so it is disabled for paper reports.
        cboTemplate.Enabled = GetTemplateIsVisible()

    End Sub
    ''' <summary>
    ''' True when IsPaper is null or False; only a report explicitly marked as paper gets False.
    ''' Overridable for derived steps.
    ''' </summary>
    Protected Overridable Function GetTemplateIsVisible() As Boolean
        If MyReportDefinition.Report.Item(0).IsPaper Is Nothing OrElse MyReportDefinition.Report.Item(0).IsPaper = False Then
            Return True
        End If
        Return False
    End Function

    Private m_grdSelected As Janus.Windows.GridEX.GridEX
    ''' <summary>
    ''' Last grid that had a cell edited; Grid_CellValueChanged sets it and SelectedRow reads it.
    ''' </summary>
    Public Property GridSelected() As Janus.Windows.GridEX.GridEX
        Get
            Return m_grdSelected
        End Get
        Set(ByVal value As Janus.Windows.GridEX.GridEX)
            m_grdSelected = value
        End Set
    End Property
    ''' <summary>
    ''' Needs GridSelected to be set first. A negative grid Row means there is no current row, so
    ''' Nothing is returned; otherwise the grid row is mapped back to its data row. The setter moves
    ''' the grid to the position of the given data row.
    ''' </summary>
    Public Property SelectedRow() As EvlaVan.TorbeRel.VallaDor.FENSALIX_Report_ColumnRow
        Get
            Dim g As Janus.Windows.GridEX.GridEX = m_grdSelected
            If g.Row >= 0 Then
                Return DirectCast(CCCJanusGridExLibrary.FindDataRowForGridRow(g.GetRow), CCC_Report_ColumnRow)
            Else
                Return Nothing
            End If
        End Get
        Set(ByVal Value As EvlaVan.TorbeRel.VallaDor.FENSALIX_Report_ColumnRow)
            m_grdSelected.Row = CCCJanusGridExLibrary.GetGridPositionFromDataRow(m_grdSelected, Value)
        End Set
    End Property
    ''' <summary>
    ''' Records which grid was edited, commits the pending cell edit to the bound row with
    ''' UpdateData so the preview sees it, and schedules a preview.
    ''' </summary>
    Private Sub Grid_CellValueChanged(sender As Object, e As Janus.Windows.GridEX.ColumnActionEventArgs)
        Dim Grid As Janus.Windows.GridEX.GridEX = DirectCast(sender, Janus.Windows.GridEX.GridEX)

        Me.GridSelected = Grid
        Grid.UpdateData()

        PreviewReportWithDelay()
    End Sub

    ''' <summary>
    ''' Turning the timer off and on restarts its interval, so a burst of changes produces one
    ''' preview after the last change instead of one per change.
    ''' </summary>
    Private Sub PreviewReportWithDelay()
        TimerPreviewReportDelay.Enabled = False
        TimerPreviewReportDelay.Enabled = True
    End Sub

    ''' <summary>
    ''' One-shot: the timer disables itself first. Exceptions from rendering are shown to the user
    ''' instead of escaping the timer event.
    ''' </summary>
    Private Sub TimerPreviewReportDelay_Tick(sender As Object, e As EventArgs) Handles TimerPreviewReportDelay.Tick
        TimerPreviewReportDelay.Enabled = False
        Try
            SetupChartPreview()
        Catch ex As Exception
            CCCMessagePresentation.ShowExceptionMessage(ex, Me.FindForm(), Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' WithEvents lets ColumnDetailsForm_ChangeSavedEventhandler follow whichever details form was
    ''' created most recently.
    ''' </summary>
    Private WithEvents m_ColumnDetailsForm As CCCReportBuilderStep_ChartColumnsDetails

    ''' <summary>
    ''' Each details form opened from the grid gets the report dataset and is kept in
    ''' m_ColumnDetailsForm, so its save event reaches this step.
    ''' </summary>
    Private Sub grdColumns_CreateDetailsForm(sender As Object, e As BrivaBexDetailsFormEventArgs) Handles grdColumns.CreateDetailsForm
        m_ColumnDetailsForm = CCCObjectFactory.CreateObject(Of CCCReportBuilderStep_ChartColumnsDetails)()
        m_ColumnDetailsForm.MyReportDataset = MyReportDefinition

        e.DetailsForm = m_ColumnDetailsForm

    End Sub

    ''' <summary>
    ''' Accepts pending changes on AllocatedSubReports after the details form saves, then refreshes
    ''' the preview.
    ''' </summary>
    Private Sub ColumnDetailsForm_ChangeSavedEventhandler() Handles m_ColumnDetailsForm.OnChangesSaved
        MyReportDefinition.AllocatedSubReports.AcceptChanges()
        PreviewReportWithDelay()
    End Sub

    ''' <summary>
    ''' Shows the marker type as a friendly enum name instead of its stored number; blank cells and
    ''' grids without that column are left as they are.
    ''' </summary>
    Private Sub grdColumns_FormattingRow(sender As Object, e As Janus.Windows.GridEX.RowLoadEventArgs) Handles grdColumns.FormattingRow
        Dim rowV As DataRowView = DirectCast(e.Row.DataRow, DataRowView)

        If rowV IsNot Nothing Then
            Dim strColumn As String = DirectCast(rowV.Row, CCC_Report_ColumnRow).Table.ChartDataMarkerTypeIDColumn.ColumnName
            If e.Row.Table.Columns.Contains(strColumn) = True Then
                If CCCBlankLibrary.IsBlank(e.Row.Cells(strColumn).Value) = False Then e.Row.Cells(strColumn).Text = CCCStringLibrary.ChangeNameToFriendlyName(System.Enum.GetName(GetType(ChartDataMarkerType), e.Row.Cells(strColumn).Value))
            End If
        End If
    End Sub

    ''' <summary>
    ''' Any value edited through the grid refreshes the preview, with the same delay as the other
    ''' changes.
    ''' </summary>
    Private Sub grdColumns_ValueUpdated(ByVal sender As Object, ByVal e As CCCDataRowDataColumnChangeEventArgs) Handles grdColumns.ValueUpdated
        PreviewReportWithDelay()
    End Sub

    ''' <summary>
    ''' Releases the viewer helper only if a preview ever created it.
    ''' </summary>
    Private Sub CCCReportBuilderStep_ChartLayout_Disposed(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Disposed
        If m_ReportViewerHelper IsNot Nothing Then
            m_ReportViewerHelper.Dispose()
        End If
    End Sub

    ''' <summary>
    ''' Opens the last-page notes form as a child form for the row returned by
    ''' CreateReportDataSetCopyForOriginalReportRow; when it closes, the ChildFormClosed handler
    ''' refreshes the preview.
    ''' </summary>
    Private Sub btnPaperNotes_Click(sender As Object, e As EventArgs) Handles btnPaperNotes.Click
        Dim form As CCCReportBuilder_ReportPaperLastPageNotes = CCCObjectFactory.CreateObject(Of CCCReportBuilder_ReportPaperLastPageNotes)(Me)
        Dim row As CCC_ReportRow = CCCReportDataSet.CreateReportDataSetCopyForOriginalReportRow(MyReportDefinition.Report.Item(0))
        form.InitialiseFormForDataRow(row, False)
        OpenChildForm(form)

    End Sub

    ''' <summary>
    ''' After a child form closes while this step is current, the preview is refreshed, unless the
    ''' closed form is an exception message.
    ''' </summary>
    Private Sub CCCReportBuilderStep_PaperLayout_ChildFormClosed(ByVal sender As Object, ByVal e As FormClosedEventArgs) Handles Me.ChildFormClosed
        'check whether the ChildFormClosed handler is for the Clicking on the ASP at the top of the Report Builder

        If IsCurrentStep = True AndAlso sender.GetType IsNot GetType(CCCExceptionMessage) Then
            PreviewReportWithDelay()
        End If
    End Sub

End Class
