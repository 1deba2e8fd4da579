' Lets the user choose how a paper report is laid out. The choice is either an automatic layout,
' built from a template with a tabular or matrix data region, or a custom RDL layout that can be
' generated, imported or exported. On arrival the step copies the first report row into the
' controls and only then attaches its change handlers, so loading the controls does not write back
' or queue previews; on leaving it detaches the same handlers. Each change handler writes its
' control's value into the report row and restarts a delay timer, whose tick rebuilds the preview
' in the viewer control. StoreData writes every control back on validate and cancel, and child
' forms stop the timer while open and queue a fresh preview when closed.
Imports EvlaVan.TorbeRel.VallaDor

Public Class FENSALIXReportBuilderStep_PaperLayout
    Inherits FENSALIXBaseReportBuilderWizardStep
    ''' <summary>
    ''' Template used when the report has no template name, or when its stored name is not among the
    ''' dropdown items.
    ''' </summary>
    Private m_DefaultTemplate As String = "StdA4PortraitTemplate"
    ''' <summary>
    ''' Created lazily by the ReportViewerHelper property and disposed in the Disposed handler.
    ''' </summary>
    Private m_ReportViewerHelper As FENSALIXReportViewerHelperWinForms
    ''' <summary>
    ''' Paper notes are offered for paper and chart reports, unless the report builder is restricted.
    ''' </summary>
    Private ReadOnly Property ShouldShowPaperNotes As Boolean
        Get
            ' Read on load and whenever SetupControls takes the automatic branch; the custom
            ' branch hides the button whatever this returns.
            Return Not FENSALIXFeatures.RestrictedReportBuilder AndAlso (Me.MyReportDefinition.ReportRow.IsPaper.Value OrElse Me.MyReportDefinition.ReportRow.IsChart.Value)
        End Get
    End Property
    Protected Overrides Sub OnLoad(e As EventArgs)
        ' Tab headers are hidden because SetupControls picks the visible page from the option
        ' buttons instead.
        tabLayout.ShowTabs = False
        tabAuto.ShowTabs = False
        ' The first layout row gets a fixed height of 160 pixels, so it does not resize with its
        ' contents.
        pnlLayout.RowStyles(0).SizeType = SizeType.Absolute
        pnlLayout.RowStyles(0).Height = 160
        btnPaperNotes.Visible = ShouldShowPaperNotes
    End Sub

    Protected Overrides Sub OnWizardArriveAtStep(sender As Object, e As WizardArgs)
        Try
            ' Stops any preview still pending, so no tick runs while the controls are being
            ' loaded; the preview is restarted below unless the wizard is passing through.
            TimerPreviewReportDelay.Enabled = False

            With MyReportDefinition.Report(0)
                chkUseDrillDownByDefault.Checked = .UseCollapsibleHeadingsByDefault.GetValueOrDefault
                ' Option 0 selects the automatic layout and option 1 the custom layout. A null ID
                ' reads as 0, so a report with no option starts as automatic, and any other value
                ' leaves both buttons as designed.
                Select Case .PaperLayoutOptionID.GetValueOrDefault
                    Case 0
                        optAutomatic.Checked = True
                        chkCustomRDLUpdateDataSetsAndDataSources.Checked = True
                    Case 1
                        optCustom.Checked = True
                        ' A null flag counts as True, so only an explicit False leaves the box
                        ' unchecked; for example Nothing gives Checked = True.
                        chkCustomRDLUpdateDataSetsAndDataSources.Checked = Not MyReportDefinition.Report(0).RDLUpdateDataSetsAndDataSources.HasValue OrElse MyReportDefinition.Report(0).RDLUpdateDataSetsAndDataSources.Value
                End Select

                Select Case .PaperDataRegionTypeID.GetValueOrDefault
                    Case PaperDataRegion.TableDataRegion
                        optTabular.Checked = True
                        ' The aggregation types on the columns are brought in line with the
                        ' restored data region, in the same way the tabular handler does when the
                        ' user switches.
                        MyReportDefinition.Columns.ClearMatrixColumnAggregationTypes()
                    Case PaperDataRegion.MatrixDataRegion
                        optMatrix.Checked = True
                        MyReportDefinition.Columns.SetMatrixColumnAggregationTypes()
                End Select

                ' An ID that matches neither orientation leaves both orientation buttons as
                ' designed.
                Select Case .MatrixOrientationID.GetValueOrDefault
                    Case MatrixOrientation.HorizontalStats
                        optHorizontal.Checked = True
                    Case MatrixOrientation.VerticalStats
                        optVertical.Checked = True
                End Select
                chkHideStatLabel.Checked = .HideMatrixStatColumnLabelWhenOnlyOneStat.GetValueOrDefault()

                ' The template list must be filled before SelectedValue is assigned further down,
                ' or the assignment would find no matching item.
                InitialiseLayoutDropDownList()

                ' Runs after the option buttons are set, because it decides which pages and
                ' controls to show from their Checked state.
                SetupControls()

                chkRepeatHeadingLabels.Checked = .PaperRepeatLabelsOnAllHeadings.Value
                ' The 0.5 default is written into the row itself, so StoreData and the preview see
                ' the same value the spinner shows.
                If Not .PaperIndent.HasValue Then .PaperIndent = 0.5D
                IndentSizeUpDown.Value = .PaperIndent.Value
                If Not .PaperHeadingSpace.HasValue Then .PaperHeadingSpace = 0.5D
                SpaceUpDown.Value = .PaperHeadingSpace.Value
                chkShowLines.Checked = .PaperShowLines.Value
                ' Len of Nothing is 0, so a null template name takes the Else branch. A name that
                ' matches no dropdown item leaves SelectedItem as Nothing, and the default is
                ' selected instead; the row keeps the unknown name until the template handler or
                ' StoreData writes the selection back.
                If Len(.PaperReportTemplateName) > 0 Then
                    cboTemplate.SelectedValue = .PaperReportTemplateName
                    If cboTemplate.SelectedItem Is Nothing Then cboTemplate.SelectedValue = m_DefaultTemplate
                Else
                    .PaperReportTemplateName = m_DefaultTemplate
                    cboTemplate.SelectedValue = m_DefaultTemplate
                End If
            End With

            ' Passing-through navigation skips the preview, so a step the user only moves across
            ' does not render a report.
            If Not e.IsPassingThrough Then
                PreviewReportWithDelay()
            End If
        Catch ex As Exception
            Throw
        End Try
        ' Attached only after the controls are loaded. This list must match the RemoveHandler list
        ' in OnWizardLeaveStep, because each AddHandler adds another subscription and an unmatched
        ' one would run its handler twice on a later visit.
        AddHandler optAutomatic.CheckedChanged, AddressOf optAutomatic_CheckedChanged
        AddHandler optTabular.CheckedChanged, AddressOf optTabular_CheckedChanged
        AddHandler cboTemplate.SelectedValueChanged, AddressOf cboTemplate_SelectedValueChanged
        AddHandler IndentSizeUpDown.ValueChanged, AddressOf IndentSizeUpDown_ValueChanged
        AddHandler SpaceUpDown.ValueChanged, AddressOf SpaceUpDown_ValueChanged
        AddHandler chkRepeatHeadingLabels.CheckedChanged, AddressOf chkRepeatHeadingLabels_CheckedChanged
        AddHandler chkUseDrillDownByDefault.CheckedChanged, AddressOf chkUseDrillDownByDefault_CheckedChanged
        AddHandler chkShowLines.CheckedChanged, AddressOf chkShowLines_CheckedChanged
        AddHandler optHorizontal.CheckedChanged, AddressOf optHorizontal_CheckedChanged
        AddHandler chkHideStatLabel.CheckedChanged, AddressOf chkHideStatLabel_CheckedChanged
    End Sub

    ''' <summary>
    ''' Initialises the drop list of possible report layouts to choose from
    ''' </summary>
    ''' <remarks></remarks>
    Protected Overridable Sub InitialiseLayoutDropDownList()
        ' Fills cboTemplate with the available layouts, with this step passed as the context.
        FENSALIXReportLibrary.LoadReportLayoutDropdownList(cboTemplate, Me)
    End Sub

    ''' <summary>
    ''' Shows the automatic or custom page and, within the automatic page, the tabular or matrix
    ''' page, according to the option buttons. Other controls are enabled or hidden to match.
    ''' </summary>
    Private Sub SetupControls()
        If optAutomatic.Checked Then
            pagAuto.TabVisible = True
            tabLayout.SelectedTab = pagAuto
            pagCustom.TabVisible = False
            btnTitleFormat.Visible = True
            btnPaperNotes.Visible = ShouldShowPaperNotes

            If optTabular.Checked Then
                pagTabular.TabVisible = True
                tabAuto.SelectedTab = pagTabular
                pagMatrix.TabVisible = False
                ' The indent, spacing, repeat-label and drill-down controls depend on
                ' PaperHasHeading, and a null value counts as False.
                lblIndentSize.Enabled = MyReportDefinition.Report(0).PaperHasHeading.GetValueOrDefault
                IndentSizeUpDown.Enabled = MyReportDefinition.Report(0).PaperHasHeading.GetValueOrDefault
                lblHeadingSpace.Enabled = MyReportDefinition.Report(0).PaperHasHeading.GetValueOrDefault
                SpaceUpDown.Enabled = MyReportDefinition.Report(0).PaperHasHeading.GetValueOrDefault
                chkRepeatHeadingLabels.Enabled = MyReportDefinition.Report(0).PaperHasHeading.GetValueOrDefault
                chkUseDrillDownByDefault.Enabled = MyReportDefinition.Report(0).PaperHasHeading.GetValueOrDefault
                ' This overrides the drill-down setting made just above: drill-down follows
                ' IsPaper rather than PaperHasHeading. A non-paper report, for example a chart,
                ' gets the box disabled and unchecked, and the uncheck writes False to the row
                ' once handlers are attached.
                If MyReportDefinition.Report(0).IsPaper.GetValueOrDefault Then
                    chkUseDrillDownByDefault.Enabled = True
                Else
                    chkUseDrillDownByDefault.Enabled = False
                    chkUseDrillDownByDefault.Checked = False
                End If
                chkShowLines.Visible = True
            Else
                pagMatrix.TabVisible = True
                tabAuto.SelectedTab = pagMatrix
                pagTabular.TabVisible = False
                ' The show-lines box is hidden for matrix layouts, but StoreData still writes its
                ' current value.
                chkShowLines.Visible = False
            End If
        Else
            ' The custom layout hides the title-format and paper-notes buttons, whatever
            ' ShouldShowPaperNotes returns.
            pagCustom.TabVisible = True
            tabLayout.SelectedTab = pagCustom
            pagAuto.TabVisible = False
            btnTitleFormat.Visible = False
            btnPaperNotes.Visible = False
        End If
    End Sub

    Protected Overrides Sub OnWizardCancelStep(sender As Object, e As WizardArgs)
        ' Cancelling still copies the control values into the report row.
        StoreData()
    End Sub

    Protected Overrides Sub OnWizardLeaveStep(sender As Object, e As CancelWizardArgs)
        ' Disables the timer so that no preview fires after the user has left the step.
        TimerPreviewReportDelay.Enabled = False

        RemoveHandler optAutomatic.CheckedChanged, AddressOf optAutomatic_CheckedChanged
        RemoveHandler optTabular.CheckedChanged, AddressOf optTabular_CheckedChanged
        RemoveHandler cboTemplate.SelectedValueChanged, AddressOf cboTemplate_SelectedValueChanged
        RemoveHandler IndentSizeUpDown.ValueChanged, AddressOf IndentSizeUpDown_ValueChanged
        RemoveHandler SpaceUpDown.ValueChanged, AddressOf SpaceUpDown_ValueChanged
        RemoveHandler chkRepeatHeadingLabels.CheckedChanged, AddressOf chkRepeatHeadingLabels_CheckedChanged
        RemoveHandler chkUseDrillDownByDefault.CheckedChanged, AddressOf chkUseDrillDownByDefault_CheckedChanged
        RemoveHandler chkShowLines.CheckedChanged, AddressOf chkShowLines_CheckedChanged
        RemoveHandler optHorizontal.CheckedChanged, AddressOf optHorizontal_CheckedChanged
        RemoveHandler chkHideStatLabel.CheckedChanged, AddressOf chkHideStatLabel_CheckedChanged
        MyBase.OnWizardLeaveStep(sender, e)
    End Sub

    ''' <summary>
    ''' Copies every control into the first report row. Automatic mode clears PaperLayoutCustom,
    ''' forces RDLUpdateDataSetsAndDataSources to True and sets option 0. Custom mode keeps the
    ''' custom layout but nulls the data region and the orientation.
    ''' </summary>
    Private Sub StoreData()
        With MyReportDefinition.Report(0)
            .UseCollapsibleHeadingsByDefault = chkUseDrillDownByDefault.Checked
            .PaperIndent = IndentSizeUpDown.Value
            ' Needs a selected template, since ToString is called on SelectedValue.
            .PaperReportTemplateName = cboTemplate.SelectedValue.ToString
            .PaperRepeatLabelsOnAllHeadings = chkRepeatHeadingLabels.Checked
            .PaperShowLines = chkShowLines.Checked
            .PaperIndent = IndentSizeUpDown.Value
            .PaperHeadingSpace = SpaceUpDown.Value
            .HideMatrixStatColumnLabelWhenOnlyOneStat = chkHideStatLabel.Checked
            If optAutomatic.Checked Then
                .PaperLayoutCustom = Nothing
                .RDLUpdateDataSetsAndDataSources = True
                .PaperLayoutOptionID = 0
                If optTabular.Checked Then
                    .PaperDataRegionTypeID = PaperDataRegion.TableDataRegion
                Else
                    .PaperDataRegionTypeID = PaperDataRegion.MatrixDataRegion
                End If
                ' An orientation is kept only for a matrix region; a tabular region stores a null
                ' orientation.
                If optMatrix.Checked Then
                    If optHorizontal.Checked Then
                        .MatrixOrientationID = MatrixOrientation.HorizontalStats
                    Else
                        .MatrixOrientationID = MatrixOrientation.VerticalStats
                    End If
                Else
                    .MatrixOrientationID = Nothing
                End If
            Else
                .PaperLayoutOptionID = 1
                .PaperDataRegionTypeID = Nothing
                .MatrixOrientationID = Nothing
            End If
        End With
        If optCustom.Checked Then
            'Only want to clear the value if custom report format
            'only wanted at detail level for paper reports
            MyReportDefinition.Columns.ClearChartCaptions()
        End If
    End Sub

    ''' <summary>
    ''' Stores the data first, so that the checks below read the values just entered. Rules are
    ''' added only when moving forward, so going back is never blocked.
    ''' </summary>
    Protected Overrides Sub OnWizardValidateStep(sender As Object, e As WizardArgs)
        StoreData()

        If e.Direction = NavigationDirection.Forward Then
            If optCustom.Checked Then
                ' In custom mode the only check is that a layout has been generated, imported or
                ' edited into PaperLayoutCustom.
                If FENSALIXBlankLibrary.IsBlank(MyReportDefinition.Report(0).PaperLayoutCustom) Then
                    e.BrokenRules.Add("Custom layout has been selected but the layout has not been set, click 'Edit Layout'/'Import Layout' to set the report layout.", EnforcementLevel.StrictEnforcement)
                End If
            Else
                If optAutomatic.Checked Then
                    ' In automatic mode the template, indent and heading space must all be
                    ' non-blank, and each failure is a strict rule.
                    FENSALIXValidationLibrary.ValidateNotBlank(cboTemplate.SelectedValue, "Automatic Layout Option: - Template", EnforcementLevel.StrictEnforcement, e.BrokenRules)
                    FENSALIXValidationLibrary.ValidateNotBlank(IndentSizeUpDown.Value, "Automatic Layout Option: - Indent Size", EnforcementLevel.StrictEnforcement, e.BrokenRules)
                    FENSALIXValidationLibrary.ValidateNotBlank(SpaceUpDown.Value, "Automatic Layout Option: - Heading Space", EnforcementLevel.StrictEnforcement, e.BrokenRules)
                End If
            End If
        End If
    End Sub

    Private Sub btnExportLayout_Click(sender As Object, e As EventArgs) Handles btnExportLayout.Click
        ' The updated RDL is built before the dialog opens, and any error while building it is
        ' reported inside GetUpdatedReportRDL.
        Dim Layout As String = GetUpdatedReportRDL()
        SaveFileDialog1.FileName = MyReportDefinition.Report(0).ReportName
        If SaveFileDialog1.ShowDialog() = Windows.Forms.DialogResult.OK Then
            Dim FileName As String = SaveFileDialog1.FileName
            ' WriteAllText replaces any existing file of the same name.
            IO.File.WriteAllText(FileName, Layout)
            ' After saving, the user is asked whether to open the file in the program registered
            ' for that file type.
            If FENSALIXMessagePresentation.ShowAskQuestion("Report layout successfully exported." & vbCrLf & "Do you want to edit this layout now in the application registered to edit rdl/rdlc files?", "Confirm Edit now", Me.FindForm(), btnExportLayout) Then
                FENSALIXShellLibrary.OpenFile(FileName)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Works on a copy of the definition, so the default user views and added columns do not touch
    ''' the report being edited. It builds and prepares the views, makes sure their columns are in
    ''' the copy, and then lets the generator rewrite the data sections of the custom RDL. If the
    ''' generator throws, the message is shown and the custom layout is returned as it was.
    ''' </summary>
    Protected Overridable Function GetUpdatedReportRDL() As String
        Dim tmpReportDefinition As FENSALIXReportDataSet = MyReportDefinition.Copy()
        Dim Views As FENSALIXDataViewDataSet = tmpReportDefinition.CreateDefaultUserViewForReport(False)
        Dim ViewsDataSource As FENSALIXDataViewDataSet = tmpReportDefinition.CreateDefaultUserViewForReportDataSource
        Dim ReportUserViews As FENSALIXReportUserViews = New FENSALIXReportUserViews(tmpReportDefinition, Views, ViewsDataSource)
        ReportUserViews.PrepareForOpeningReport()
        Dim Loader As FENSALIXReportDataLoader = FENSALIXObjectFactory.CreateObject(Of FENSALIXReportDataLoader)(Me)
        Loader.EnsureColumnsAreAddedToReport(tmpReportDefinition, Views)

        Dim Layout As String = (tmpReportDefinition.Report(0).PaperLayoutCustom)
        Dim Generator As CCCRDLGenerator = FENSALIXObjectFactory.CreateObject(Of CCCRDLGenerator)(Me)
        Generator.Initialise(tmpReportDefinition, Views, ViewsDataSource, RDLDataRegion.TableOnly)
        Try
            Layout = Generator.UpdateRDLDataSections(Layout)
        Catch ex As Exception
            FENSALIXMessagePresentation.ShowMessage("Errors encountered during updating of custom report layout file:" & ex.Message, "Layout File Errors", Me.FindForm, btnExportLayout, MessageIconType.ErrorMessage, MessageType.DialogMessage)
        End Try

        Return Layout
    End Function

    ''' <summary>
    ''' Imports an RDL file as the custom layout and then queues a preview.
    ''' </summary>
    Private Sub btnImportLayout_Click(sender As Object, e As EventArgs) Handles btnImportLayout.Click
        If OpenFileDialog1.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then ' Show the dialog.
            Dim Layout As String = IO.File.ReadAllText(OpenFileDialog1.FileName)
            Dim xmlDoc As Xml.XmlDocument = New Xml.XmlDocument
            ' With no resolver, the document loads without fetching external DTDs or entities.
            xmlDoc.XmlResolver = Nothing
            ' Malformed XML makes LoadXml throw, and the exception leaves this click handler
            ' before anything is stored.
            xmlDoc.LoadXml(Layout)
            If xmlDoc IsNot Nothing Then
                ' Only the first element named Report is examined.
                Dim ReportNode As Xml.XmlNode = xmlDoc.GetElementsByTagName("Report")(0)
                Dim ReportParametersLayoutNode As Xml.XmlElement = Nothing
                If ReportNode IsNot Nothing Then
                    ' The indexer returns the first child element with this name, or Nothing if
                    ' there is none.
                    ReportParametersLayoutNode = ReportNode("ReportParametersLayout")
                End If

                If ReportParametersLayoutNode IsNot Nothing Then
                    'Remove - when the report is saved, this module will add it back in manually
                    ReportParametersLayoutNode.ParentNode.RemoveChild(ReportParametersLayoutNode)
                End If
                ' InnerXml re-serialises the document, so the stored layout no longer contains the
                ' removed node.
                Layout = xmlDoc.InnerXml
            End If

            MyReportDefinition.Report(0).PaperLayoutCustom = Layout
            PreviewReportWithDelay()
            FENSALIXMessagePresentation.ShowMessage("Loaded report RDL layout file '" & OpenFileDialog1.FileName & "'", "Loaded report layout", Me.FindForm(), btnImportLayout, MessageIconType.InfoMessage)
        End If
    End Sub

    ''' <summary>
    ''' Returns the key columns that link a subreport to this report, as a map from data source
    ''' column name to caption. The caption falls back to the column name when the report has no
    ''' column for it, and a repeated name is added only once. If no link is found, the map is
    ''' empty.
    ''' </summary>
    Private Shared Function GetDataSourceColumnsForLink(ByVal Report As FENSALIXReportDataSet, ByVal rowSubreport As FENSALIX_Report_AllocatedSubReportRow) As Dictionary(Of String, String)
        Dim datasource As FENSALIXDataSourceDataSet = Report.GetDataSourceDefinition

        'Column name, column caption
        Dim SelectedColumns As New Dictionary(Of String, String)
        ' The default system link uses the primary key columns of the report's data source.
        If rowSubreport.DataSourceLinkID = FENSALIXDataViewDataSet.uidDEFAULTSYSTEM Then
            For Each DataSourcePrimaryKeyColumn As FENSALIX_DataSource_ColumnRow In datasource.Columns.GetPrimaryKeyColumns
                If Not SelectedColumns.ContainsKey(DataSourcePrimaryKeyColumn.DataSourceColumnName) Then
                    Dim Caption As String = DataSourcePrimaryKeyColumn.DataSourceColumnName
                    Dim ColumnRow As FENSALIX_Report_ColumnRow = Report.Columns.FindByDataSourceColumnName(DataSourcePrimaryKeyColumn.DataSourceColumnName)
                    If ColumnRow IsNot Nothing Then
                        Caption = ColumnRow.Caption
                    End If
                    SelectedColumns.Add(DataSourcePrimaryKeyColumn.DataSourceColumnName, Caption)
                End If
            Next
        Else
            Dim rowLink As FENSALIX_DataSource_LinkRow = Report.FindDataSourceLink(rowSubreport, False)
            If rowLink IsNot Nothing Then
                ' If this data source is the parent of the link, its parent key fields are used;
                ' otherwise the child key fields are used.
                If rowLink.ParentDataSourceID = datasource.DataSourceRow.DataSourceID Then
                    For Each ColumnName As String In rowLink.GetParentKeyFields
                        If Not SelectedColumns.ContainsKey(ColumnName) Then
                            Dim ColumnRow As FENSALIX_Report_ColumnRow = Report.Columns.FindByDataSourceColumnName(ColumnName)
                            Dim Caption As String = ColumnName
                            If ColumnRow IsNot Nothing Then
                                Caption = ColumnRow.Caption
                            End If
                            SelectedColumns.Add(ColumnName, Caption)
                        End If
                    Next
                Else
                    For Each ColumnName As String In rowLink.GetChildKeyFields
                        If Not SelectedColumns.ContainsKey(ColumnName) Then
                            Dim ColumnRow As FENSALIX_Report_ColumnRow = Report.Columns.FindByDataSourceColumnName(ColumnName)
                            Dim Caption As String = ColumnName
                            If ColumnRow IsNot Nothing Then
                                Caption = ColumnRow.Caption
                            End If
                            SelectedColumns.Add(ColumnName, Caption)
                        End If
                    Next
                End If
            End If
        End If

        Return SelectedColumns
    End Function

    ''' <summary>
    ''' Runs on both check and uncheck of optAutomatic, so it tests optCustom to learn which mode is
    ''' now chosen.
    ''' </summary>
    Private Sub optAutomatic_CheckedChanged(sender As Object, e As EventArgs)
        If optCustom.Checked Then
            MyReportDefinition.Report(0).PaperLayoutOptionID = 1
            MyReportDefinition.Report(0).PaperLayoutCustom = Nothing

            'Add any columns required by the sub reports which are not included in the report show as default columns
            Dim ReportCopy As FENSALIXReportDataSet = MyReportDefinition.Copy()
            Dim ColumnsToAdd As New List(Of ICCCAvailableColumn)
            For Each rowSubreport As FENSALIX_Report_AllocatedSubReportRow In ReportCopy.AllocatedSubReports.SelectOrdered(FENSALIX_Report_AllocatedSubReportDataTable.SubReportFilterType.All)
                If rowSubreport.DataSourceLinkID.HasValue Then
                    Dim SelectedColumns As Dictionary(Of String, String) = GetDataSourceColumnsForLink(ReportCopy, rowSubreport)

                    If SelectedColumns.Count > 0 Then
                        Dim datasource As FENSALIXDataSourceDataSet = ReportCopy.GetDataSourceDefinition
                        For Each ColumnName As String In SelectedColumns.Keys
                            Dim ColumnDataSource As FENSALIX_DataSource_ColumnRow = datasource.Columns.FindByDataSourceColumnName(ColumnName)
                            If ColumnDataSource IsNot Nothing Then
                                Dim ColumnReport As FENSALIX_Report_ColumnRow = ReportCopy.Columns.EnsureColumnIsAdded(ColumnDataSource, False, False)
                                ColumnsToAdd.Add(ColumnReport)
                            Else
                                ' A link column missing from the data source stops the switch with
                                ' a technical exception, before any RDL is generated.
                                Throw New FENSALIXTechnicalException($"The column '{ColumnName}' required by at least one of the selected subreport(s) does not exist in the report data source")
                            End If
                        Next
                    End If
                End If
            Next

            Dim Views As FENSALIXDataViewDataSet = Nothing
            If Views IsNot Nothing Then

                If ColumnsToAdd.Count > 0 Then
                    Views.UpdateDataViewForReport(ReportCopy)

                    Views.Columns.EnsureColumnsAreSelected(False, False, ColumnsToAdd.ToArray)
                End If
            End If

            Dim Loader As FENSALIXReportDataLoader = FENSALIXObjectFactory.CreateObject(Of FENSALIXReportDataLoader)(Me)
            Loader.EnsureColumnsAreAddedToReport(ReportCopy, Views)
            Dim Generator As CCCRDLGenerator = FENSALIXObjectFactory.CreateObject(Of CCCRDLGenerator)(Me)
            Generator.Initialise(ReportCopy, Nothing, Nothing, RDLDataRegion.TableOnly)
            ' The RDL generated from the copy is stored on the real definition.
            MyReportDefinition.Report(0).PaperLayoutCustom = Generator.GetRDL

            ' Same null-counts-as-True rule as on arrival.
            chkCustomRDLUpdateDataSetsAndDataSources.Checked = Not MyReportDefinition.Report(0).RDLUpdateDataSetsAndDataSources.HasValue OrElse MyReportDefinition.Report(0).RDLUpdateDataSetsAndDataSources.Value
        Else
            MyReportDefinition.Report(0).PaperLayoutOptionID = 0
            MyReportDefinition.Report(0).PaperLayoutCustom = Nothing
            MyReportDefinition.Report(0).RDLUpdateDataSetsAndDataSources = True
            ' CStr of Nothing gives an empty string, so a missing selection also falls back to the
            ' default template.
            If Len(CStr(cboTemplate.SelectedValue)) = 0 Then
                cboTemplate.SelectedValue = m_DefaultTemplate
            End If
        End If
        ' After the mode changes, the step list is rebuilt and the wizard is set as the current
        ' context again.
        SetupControls()
        PreviewReportWithDelay()
        MyWizard.SetupStepList()
        FENSALIXApplicationContext.SetCurrentContext(MyWizard)

    End Sub

    Private Sub optHorizontal_CheckedChanged(sender As Object, e As EventArgs)
        With MyReportDefinition.Report(0)
            ' Unchecking the horizontal button means the vertical button is now selected, so the
            ' else branch stores the vertical orientation.
            If optHorizontal.Checked Then
                .MatrixOrientationID = MatrixOrientation.HorizontalStats
            Else
                .MatrixOrientationID = MatrixOrientation.VerticalStats
            End If
        End With
        PreviewReportWithDelay()
    End Sub

    Private Sub optTabular_CheckedChanged(sender As Object, e As EventArgs)
        With MyReportDefinition.Report(0)
            If optTabular.Checked Then
                .PaperDataRegionTypeID = PaperDataRegion.TableDataRegion
                ' Table and matrix regions keep the column aggregation types paired, in the same
                ' way as on arrival.
                MyReportDefinition.Columns.ClearMatrixColumnAggregationTypes()
            Else
                .PaperDataRegionTypeID = PaperDataRegion.MatrixDataRegion
                MyReportDefinition.Columns.SetMatrixColumnAggregationTypes()
            End If
        End With
        SetupControls()
        PreviewReportWithDelay()
    End Sub


    Private Sub cboTemplate_SelectedValueChanged(sender As Object, e As EventArgs)
        MyReportDefinition.Report(0).PaperReportTemplateName = cboTemplate.SelectedValue.ToString
        ' An invalid template only produces a message, and the selection stays stored.
        FENSALIXReportLibrary.ShowInvalidMessageIfTemplateNotValid(MyReportDefinition, Me.FindForm, cboTemplate)
        PreviewReportWithDelay()
    End Sub

    Private Sub IndentSizeUpDown_ValueChanged(sender As Object, e As EventArgs)
        MyReportDefinition.Report(0).PaperIndent = IndentSizeUpDown.Value
        PreviewReportWithDelay()
    End Sub

    Private Sub SpaceUpDown_ValueChanged(sender As Object, e As EventArgs)
        MyReportDefinition.Report(0).PaperHeadingSpace = SpaceUpDown.Value
        PreviewReportWithDelay()
    End Sub

    Private Sub chkRepeatHeadingLabels_CheckedChanged(sender As Object, e As EventArgs)
        MyReportDefinition.Report(0).PaperRepeatLabelsOnAllHeadings = chkRepeatHeadingLabels.Checked
        PreviewReportWithDelay()
    End Sub

    Private Sub chkUseDrillDownByDefault_CheckedChanged(sender As Object, e As EventArgs)
        MyReportDefinition.Report(0).UseCollapsibleHeadingsByDefault = chkUseDrillDownByDefault.Checked
        PreviewReportWithDelay()
    End Sub

    Private Sub chkShowLines_CheckedChanged(sender As Object, e As EventArgs)
        MyReportDefinition.Report(0).PaperShowLines = chkShowLines.Checked
        PreviewReportWithDelay()
    End Sub

    Private Sub chkHideStatLabel_CheckedChanged(sender As Object, e As EventArgs)
        MyReportDefinition.Report(0).HideMatrixStatColumnLabelWhenOnlyOneStat = chkHideStatLabel.Checked
        PreviewReportWithDelay()
    End Sub

    ''' <summary>
    ''' Setting Enabled to False and then True restarts the timer's interval, so a burst of changes
    ''' gives one preview after the last change.
    ''' </summary>
    Private Sub PreviewReportWithDelay()
        TimerPreviewReportDelay.Enabled = False
        TimerPreviewReportDelay.Enabled = True
    End Sub

    ''' <summary>
    ''' Creates the helper on first use and reuses it afterwards.
    ''' </summary>
    Protected Overridable ReadOnly Property ReportViewerHelper() As FENSALIXReportViewerHelperWinForms
        Get
            If m_ReportViewerHelper Is Nothing Then
                m_ReportViewerHelper = FENSALIXObjectFactory.CreateObject(Of FENSALIXReportViewerHelperWinForms)()
            End If
            Return m_ReportViewerHelper
        End Get
    End Property

    ''' <summary>
    ''' Runs the preview inside a transaction scope on the definition, so tx.Complete is reached
    ''' only if no exception escapes.
    ''' </summary>
    Protected Overridable Sub PreviewReport()
        Using tx As FENSALIXTransactionScope = Me.MyReportDefinition.CreateTransactionScope()
            Dim ReportLayoutCopy As FENSALIXReportDataSet = Nothing
            Dim Loader As CCCbaseReportDataLoader = Nothing
            Try
                ' The variable refers to MyReportDefinition itself, not to a copy, so the column
                ' changes made below apply to the edited definition inside the scope.
                ReportLayoutCopy = MyReportDefinition
                ReportLayoutCopy.EnsureLinkedColumnsHaveExtraExpressionColumnsAdded()
                ReportLayoutCopy.SetupColumnToCopyFrom()
                With Me.ReportViewerHelper
                    .ResetReportViewer(True)
                    .AllowDrillThough = False
                    .Initialise(PaperReportViewer)
                    Loader = CCCbaseReportDataLoader.CreateReportLoader(ReportLayoutCopy, True)
                    .LoadReportDefinition(ReportLayoutCopy, CType(Nothing, FENSALIXDataViewDataSet), CType(Nothing, FENSALIXDataViewDataSet), Loader, RDLDataRegion.TableOnly)
                End With
            Catch ex As Exception
                ' Errors are rethrown only while this step is current. Otherwise they are dropped
                ' and the scope still completes.
                If Me.IsCurrentStep Then
                    Throw
                End If
            Finally
                ' Removes the columns the loader added, even after a failure. The loader is
                ' Nothing if the failure came before it was created.
                If Loader IsNot Nothing Then Loader.EnsureColumnsAreRemovedFromReport(ReportLayoutCopy)
            End Try
            tx.Complete()
        End Using
    End Sub

    Private Sub btnMatrixColumns_Click(sender As Object, e As EventArgs) Handles btnMatrixColumns.Click
        ' The child form edits a copy of the report row, and OpenChildForm stops the pending
        ' preview while it is open.
        Dim frm As FENSALIXReportBuilder_EditMatrixReportColumns = FENSALIXObjectFactory.CreateObject(Of FENSALIXReportBuilder_EditMatrixReportColumns)(Me)
        Dim rowCopy As FENSALIX_ReportRow = FENSALIXReportDataSet.CreateReportDataSetCopyForOriginalReportRow(Me.MyReportDefinition.Report(0))
        frm.InitialiseFormForDataRow(rowCopy, False)
        OpenChildForm(frm)
    End Sub
    Private Sub FENSALIXReportBuilderStep_PaperLayout_ChildFormClosed(sender As Object, e As System.Windows.Forms.FormClosedEventArgs) Handles Me.ChildFormClosed
        ' Any closed child form except an exception message queues a new preview, and only while
        ' this step is current.
        If IsCurrentStep AndAlso sender.GetType IsNot GetType(FENSALIXExceptionMessage) Then
            PreviewReportWithDelay()
        End If
    End Sub

    Private Sub btnTitleFormat_Click(sender As Object, e As EventArgs) Handles btnTitleFormat.Click
        Dim frm As FENSALIXReportBuilder_ReportTitleFormat = FENSALIXObjectFactory.CreateObject(Of FENSALIXReportBuilder_ReportTitleFormat)(Me)
        Dim rowCopy As FENSALIX_ReportRow = FENSALIXReportDataSet.CreateReportDataSetCopyForOriginalReportRow(Me.MyReportDefinition.Report(0))
        frm.InitialiseFormForDataRow(rowCopy, False)
        OpenChildForm(frm)
    End Sub

    Private Sub TimerPreviewReportDelay_Tick(sender As Object, e As EventArgs) Handles TimerPreviewReportDelay.Tick
        ' The timer is disabled first so that each restart gives a single preview. Preview errors
        ' are shown to the user rather than thrown from the tick.
        TimerPreviewReportDelay.Enabled = False
        Try
            PreviewReport()
        Catch ex As Exception
            FENSALIXMessagePresentation.ShowExceptionMessage(ex, Me.FindForm, Nothing)
        End Try
    End Sub

    Private Sub ReportBuilderLink_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles ReportBuilderLink.LinkClicked
        ' Opens the download page with the shell's default handler.
        System.Diagnostics.Process.Start("https://www.microsoft.com/en-us/download/details.aspx?id=53613")
    End Sub

    Private Sub FENSALIXReportBuilderStep_PaperLayout_Disposed(sender As Object, e As EventArgs) Handles Me.Disposed
        ' Disposes the helper only if it was created.
        If m_ReportViewerHelper IsNot Nothing Then m_ReportViewerHelper.Dispose()
    End Sub

    Private Sub btnPaperNotes_Click(sender As Object, e As EventArgs) Handles btnPaperNotes.Click
        Dim frm As FENSALIXReportBuilder_ReportPaperLastPageNotes = FENSALIXObjectFactory.CreateObject(Of FENSALIXReportBuilder_ReportPaperLastPageNotes)(Me)
        Dim rowCopy As FENSALIX_ReportRow = FENSALIXReportDataSet.CreateReportDataSetCopyForOriginalReportRow(Me.MyReportDefinition.Report(0))
        frm.InitialiseFormForDataRow(rowCopy, False)
        OpenChildForm(frm)
    End Sub

    ''' <summary>
    ''' Unlike the handlers attached on arrival, this one is wired with Handles, so it also runs
    ''' when the arrival code changes the checkbox. In that case it writes the value back and queues
    ''' a preview even when the wizard is passing through.
    ''' </summary>
    Private Sub chkCustomRDLUpdateDataSetsAndDataSources_CheckedChanged(sender As Object, e As EventArgs) Handles chkCustomRDLUpdateDataSetsAndDataSources.CheckedChanged
        MyReportDefinition.Report(0).RDLUpdateDataSetsAndDataSources = chkCustomRDLUpdateDataSetsAndDataSources.Checked
        PreviewReportWithDelay()
    End Sub

    Private Sub btnSubReports_Click(sender As Object, e As EventArgs) Handles btnSubReports.Click
        Dim SubReportForm As FENSALIXReportBuilder_SubReportList = FENSALIXObjectFactory.CreateObject(Of FENSALIXReportBuilder_SubReportList)(Me)
        ' The subreport list is given the live definition rather than a copy.
        SubReportForm.Initialise(Me.MyReportDefinition, Nothing, False, FENSALIX_Report_AllocatedSubReportDataTable.SubReportFilterType.All)
        OpenChildForm(SubReportForm)
    End Sub

    Public Overrides Sub OpenChildForm(frm As System.Windows.Forms.Form)
        ' Stops any pending preview while a child form is open; closing the form queues a new one
        ' through the ChildFormClosed handler.
        TimerPreviewReportDelay.Enabled = False
        MyBase.OpenChildForm(frm)
    End Sub
End Class
