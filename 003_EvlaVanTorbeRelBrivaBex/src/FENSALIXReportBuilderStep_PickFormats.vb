''' <summary>
''' Lets the user choose where a report comes from (standard, sub-report, SQL Server Reporting
''' Services, URL or linked) and, for a standard report, which output formats it produces (paper,
''' grid, chart, export, document). On arrival the option buttons and check boxes are loaded from
''' the first row of the report definition's report table. After that, each change to an option or a
''' check box is written back to the report row through UpdateReportMainOptions, and the wizard's
''' SetupStepList is called. The initialising flag keeps the change handlers silent until the first
''' arrival has finished loading the controls. Moving forward checks that a standard report has at
''' least one format and removes sub reports that no longer apply.
''' </summary>
Public Class FENSALIXReportBuilderStep_PickFormats

#Region " Declarations "

    ''' <summary>
    ''' Starts True so that the CheckedChanged handlers ignore the events raised while
    ''' OnWizardArriveAtStep sets the controls. It is cleared at the end of that method and is never
    ''' set back to True in this class.
    ''' </summary>
    Private m_blnIsInitialising As Boolean = True

#End Region

#Region " Step Initialisation "

    ''' <summary>
    ''' Loads the paper, chart, document and export images, tinted with the library's default
    ''' control colour; the grid image label gets no image here.
    ''' </summary>
    Protected Overrides Sub OnWizardStepInitialised(sender As Object, e As EventArgs)

        MyBase.OnWizardStepInitialised(sender, e)

        Me.lblPaperImage.Image = BrivaBexResourcesLibrary.GetImage("PaperReportFormat", True, Nothing, BrivaBexResourcesLibrary.DefaultControlColour)
        Me.lblGraphImage.Image = BrivaBexResourcesLibrary.GetImage("ChartReportFormat", True, Nothing, BrivaBexResourcesLibrary.DefaultControlColour)
        Me.lblDocumentImage.Image = BrivaBexResourcesLibrary.GetImage("DocumentReportFormat", True, Nothing, BrivaBexResourcesLibrary.DefaultControlColour)
        Me.lblExportImage.Image = BrivaBexResourcesLibrary.GetImage("ExportReportFormat", True, Nothing, BrivaBexResourcesLibrary.DefaultControlColour)

    End Sub

#End Region

#Region " Wizard Event Handlers "

    ''' <summary>
    ''' The order matters: the source option is set first, then the format boxes, then the enabled
    ''' states, and only then is the flag cleared, so none of these assignments triggers the
    ''' write-back handlers on the first arrival.
    ''' </summary>
    Protected Overrides Sub OnWizardArriveAtStep(sender As Object, e As WizardArgs)

        ' Add Link to Standard Report option depending on whether the application supports this.
        If FENSALIXReportLibrary.SupportsLinkingToReportsInOtherApplications Then

            Me.pnlLinked.Visible = True
        Else

            Me.pnlLinked.Visible = False

            ' Collapsing the row to an absolute height of zero, rather than only hiding the panel,
            ' removes the empty space the table layout would otherwise keep for that row.
            With Me.pnlReportType.RowStyles(Me.pnlReportType.GetRow(Me.pnlLinked))
                .Height = 0
                .SizeType = SizeType.Absolute
            End With
        End If

        ' Update controls from data table.
        With Me.MyReportDefinition.Report.Item(0)

            If .ReportSourceID.HasValue Then

                ' A stored source with no matching case leaves the option buttons as they already
                ' were.
                Select Case .ReportSourceID.Value
                    Case VallaDor.ReportSource.Standard : Me.optStandard.Checked = True
                    Case VallaDor.ReportSource.SQLReportServices : Me.optSSRS.Checked = True
                    Case VallaDor.ReportSource.URL : Me.optURL.Checked = True
                    Case VallaDor.ReportSource.Linked : Me.optSubReport.Checked = True
                    Case VallaDor.ReportSource.Standard : Me.optLinked.Checked = True
                    Case Else : ' Do nothing
                End Select
            Else

                ' No Value, Default to Standard
                Me.optStandard.Checked = True
            End If

            ' Formats count only for a standard or linked source; for any other source every box
            ' is cleared even if the row holds True. For example, a URL source with IsPaper True
            ' leaves chkPaper unchecked. AndAlso means .Value is read only for standard or linked
            ' sources, so those rows need non-null format flags.
            Dim blnStandardOrLinked As Boolean = (Me.optStandard.Checked Or Me.optLinked.Checked)

            Me.chkPaper.Checked = blnStandardOrLinked AndAlso .IsPaper.Value
            Me.chkGrid.Checked = blnStandardOrLinked AndAlso .IsGrid.Value
            Me.chkChart.Checked = blnStandardOrLinked AndAlso .IsChart.Value
            Me.chkExport.Checked = blnStandardOrLinked AndAlso .IsExport.Value
            Me.chkDocument.Checked = blnStandardOrLinked AndAlso .IsDocument.Value

            ' A standard report with no stored format defaults to paper, which satisfies the rule
            ' that OnWizardValidateStep enforces.
            If Me.optStandard.Checked AndAlso Not (Me.chkPaper.Checked OrElse Me.chkGrid.Checked OrElse Me.chkChart.Checked OrElse Me.chkExport.Checked OrElse Me.chkDocument.Checked) Then

                Me.chkPaper.Checked = True
            End If
        End With

        ' Skipped when the wizard is only passing through. SetupStandardFormats below calls
        ' SetUpStandardFormatControls in either case.
        If Not e.IsPassingThrough Then Me.SetUpStandardFormatControls()

        ' If the report was previously created then clear out links that are auto generated and therefore can't be a link type.
        If Not Me.MyWizard.IsNew OrElse Me.MyReportDefinition.ReportRow.ReportIDToReplace.HasValue Then

            ' For an existing report, or one replacing another, only the source already chosen
            ' stays enabled, so the source can no longer be switched. The format boxes are still
            ' governed by SetupStandardFormats.
            Me.optStandard.Enabled = Me.optStandard.Checked
            Me.optSubReport.Enabled = Me.optSubReport.Checked
            Me.optSSRS.Enabled = Me.optSSRS.Checked
            Me.optURL.Enabled = Me.optURL.Checked
            Me.optLinked.Enabled = Me.optLinked.Checked
        End If

        ' Enables the format boxes only for a standard source, and writes the current selection
        ' back to the report row even on arrival.
        Me.SetupStandardFormats()

        ' If backing up required checking overall formats need to be set to false again.
        Me.m_blnIsInitialising = False
    End Sub

    ''' <summary>
    ''' Does its work only when moving forward; going back leaves the row as the change handlers
    ''' last wrote it.
    ''' </summary>
    Protected Overrides Sub OnWizardValidateStep(sender As Object, e As WizardArgs)

        If e.Direction = NavigationDirection.Forward Then

            ' Validate that a standard report type has at least one format type selected.
            If Me.optStandard.Checked Then

                ' All five boxes are read, and any one of them being checked satisfies the rule.
                If Not (Me.chkPaper.Checked Or Me.chkGrid.Checked Or Me.chkChart.Checked Or Me.chkExport.Checked Or Me.chkDocument.Checked) Then

                    e.BrokenRules.Add("You must select at least one report format for the 'Standard Report Type'", VallaDor.EnforcementLevel.StrictEnforcement)
                End If
            End If

            ' Update report row with selection.
            If e.BrokenRules.IsAllValid Then
                ' Update the main options table.
                Me.UpdateReportMainOptions()

                ' Delete any sub reports that may of been set up but are no longer applicable.
                Me.MyReportDefinition.RemoveNonApplicableSubReports()
            End If
        End If
    End Sub

#End Region

#Region " Report Source and Format Selection "

    ''' <summary>
    ''' Copies the on-screen choice into the report row. Format flags are kept only for a standard
    ''' or linked source, and the source ID comes from the first checked option in the order
    ''' standard, sub-report, SSRS, URL, linked. A sub-report also forces IsPaper to True, so a
    ''' sub-report with every box clear stores source Linked with IsPaper True. If no option is
    ''' checked, the source ID is left unchanged.
    ''' </summary>
    Private Sub UpdateReportMainOptions()

        With Me.MyReportDefinition.ReportRow
            Dim blnStandardOrLinked As Boolean = (Me.optStandard.Checked Or Me.optLinked.Checked)
            .IsPaper = (blnStandardOrLinked AndAlso Me.chkPaper.Checked)
            .IsGrid = (blnStandardOrLinked AndAlso Me.chkGrid.Checked)
            .IsChart = (blnStandardOrLinked AndAlso Me.chkChart.Checked)
            .IsExport = (blnStandardOrLinked AndAlso Me.chkExport.Checked)
            .IsDocument = (blnStandardOrLinked AndAlso Me.chkDocument.Checked)

            If Me.optStandard.Checked Then
                .ReportSourceID = VallaDor.ReportSource.Standard

            ElseIf Me.optSubReport.Checked Then
                .ReportSourceID = VallaDor.ReportSource.Linked
                .IsPaper = True

            ElseIf Me.optSSRS.Checked Then
                .ReportSourceID = VallaDor.ReportSource.SQLReportServices

            ElseIf Me.optURL.Checked Then
                .ReportSourceID = VallaDor.ReportSource.URL
            ElseIf Me.optLinked.Checked Then
                .ReportSourceID = VallaDor.ReportSource.Standard
            End If

        End With
    End Sub

    ''' <summary>
    ''' One handler serves all five boxes, and the box that changed is identified by comparing
    ''' control names. The single flag written here is then recomputed from all five boxes by
    ''' UpdateReportMainOptions, which masks it by source.
    ''' </summary>
    Private Sub chk_AnyFormatCheckBoxChanged(sender As System.Object, e As System.EventArgs) Handles chkPaper.CheckedChanged, chkGrid.CheckedChanged, chkChart.CheckedChanged, chkExport.CheckedChanged, chkDocument.CheckedChanged

        If Not Me.m_blnIsInitialising Then

            ' Hide/Show any standard report format information.
            Me.SetUpStandardFormatControls()

            ' Update overall report format options.
            Dim chkFormat As Janus.Windows.EditControls.UICheckBox = CType(sender, Janus.Windows.EditControls.UICheckBox)

            ' Update report row with current format selection.
            With Me.MyReportDefinition.Report.Item(0)

                Select Case chkFormat.Name

                    Case Me.chkPaper.Name : .IsPaper = chkFormat.Checked
                    Case Me.chkGrid.Name : .IsGrid = chkFormat.Checked
                    Case Me.chkChart.Name : .IsChart = chkFormat.Checked
                    Case Me.chkExport.Name : .IsExport = chkFormat.Checked
                    Case Me.chkDocument.Name : .IsDocument = chkFormat.Checked
                    Case Else : ' Do nothing
                End Select
            End With

            ' Update the main options table.
            Me.UpdateReportMainOptions()

            ' Redraw report steps based on new formats or new report source
            Me.SetupWizardSteps()
        End If
    End Sub

    ''' <summary>
    ''' Each format's image follows its check box alone. Its caption uses the normal text colour
    ''' only when the box is checked and the source is standard, and the read-only colour otherwise.
    ''' For example, a checked paper box under a linked source shows an enabled image with a greyed
    ''' caption.
    ''' </summary>
    Private Sub SetUpStandardFormatControls()

        ' Paper
        Me.lblPaperImage.Enabled = Me.chkPaper.Checked

        If Me.chkPaper.Checked AndAlso Me.optStandard.Checked Then

            Me.lblPaper.ForeColor = BrivaBexStandardAppearanceLibrary.ControlTextColour
        Else

            Me.lblPaper.ForeColor = BrivaBexStandardAppearanceLibrary.ReadOnlyColourFieldText
        End If

        ' Graph
        Me.lblGraphImage.Enabled = Me.chkChart.Checked

        If Me.chkChart.Checked AndAlso Me.optStandard.Checked Then

            Me.lblGraph.ForeColor = BrivaBexStandardAppearanceLibrary.ControlTextColour
        Else

            Me.lblGraph.ForeColor = BrivaBexStandardAppearanceLibrary.ReadOnlyColourFieldText
        End If

        'Export
        Me.lblExportImage.Enabled = Me.chkExport.Checked

        If Me.chkExport.Checked AndAlso Me.optStandard.Checked Then

            Me.lblExport.ForeColor = BrivaBexStandardAppearanceLibrary.ControlTextColour
        Else

            Me.lblExport.ForeColor = BrivaBexStandardAppearanceLibrary.ReadOnlyColourFieldText
        End If

        ' Document
        Me.lblDocumentImage.Enabled = Me.chkDocument.Checked

        If Me.chkDocument.Checked AndAlso Me.optStandard.Checked Then

            Me.lblDocument.ForeColor = BrivaBexStandardAppearanceLibrary.ControlTextColour
        Else

            Me.lblDocument.ForeColor = BrivaBexStandardAppearanceLibrary.ReadOnlyColourFieldText
        End If

        'Grid
        Me.lblGridImage.Enabled = Me.chkGrid.Checked

        If Me.chkGrid.Checked AndAlso Me.optStandard.Checked Then

            Me.lblGrid.ForeColor = BrivaBexStandardAppearanceLibrary.ControlTextColour
        Else

            Me.lblGrid.ForeColor = BrivaBexStandardAppearanceLibrary.ReadOnlyColourFieldText
        End If
    End Sub

    ''' <summary>
    ''' Clears every other option by hand so that only the selected source stays checked. Events
    ''' from the options being unchecked stop at the Checked test, so only the newly selected option
    ''' refreshes the formats and the steps.
    ''' </summary>
    Private Sub optX_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles optStandard.CheckedChanged, optURL.CheckedChanged, optSubReport.CheckedChanged, optSSRS.CheckedChanged, optLinked.CheckedChanged

        If Not Me.m_blnIsInitialising Then

            ' Turn off all other options.
            Dim radSelectedReportSource As FENSALIXRadioButton = CType(sender, FENSALIXRadioButton)

            If radSelectedReportSource.Checked Then

                For Each radReportSource As FENSALIXRadioButton In {Me.optLinked, Me.optSSRS, Me.optStandard, Me.optSubReport, Me.optURL}

                    If radReportSource IsNot radSelectedReportSource Then radReportSource.Checked = False
                Next

                Me.SetupStandardFormats()

                ' Redraw report steps based on new formats or new report source
                Me.SetupWizardSteps()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Format boxes can be edited only for a standard source; a linked source keeps its loaded
    ''' formats, but they cannot be changed here.
    ''' </summary>
    Private Sub SetupStandardFormats()

        ' Paper
        Me.chkPaper.Enabled = Me.optStandard.Checked

        ' Grid
        Me.chkGrid.Enabled = Me.optStandard.Checked

        ' Chart
        Me.chkChart.Enabled = Me.optStandard.Checked

        ' Export
        Me.chkExport.Enabled = Me.optStandard.Checked

        ' Document
        Me.chkDocument.Enabled = Me.optStandard.Checked

        Me.SetUpStandardFormatControls()

        ' Update the main options table.
        Me.UpdateReportMainOptions()
    End Sub

    ''' <summary>
    ''' Hands the rebuild to the wizard so that the following steps reflect the current formats and
    ''' source.
    ''' </summary>
    Private Sub SetupWizardSteps()

        Me.MyWizard.SetupStepList()
    End Sub

#End Region

End Class
