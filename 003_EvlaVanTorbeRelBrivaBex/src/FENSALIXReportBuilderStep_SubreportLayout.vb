Public Class FENSALIXReportBuilderStep_SubreportLayout
    Inherits FENSALIXBaseWizardStep

    Private m_blnIsInitialising As Boolean = True
    Private m_DefaultTemplate As String = "StdA4PortraitTemplate"

    Public ReadOnly Property ReportDefinition As VallaDor.CCCReportDataSet
        Get
            ' MyWizard must be a FENSALIXReportBuilder, or this cast throws.
            Return CType(MyWizard, FENSALIXReportBuilder).ReportDefinition
        End Get
    End Property

    Protected Overrides Sub OnWizardArriveAtStep(sender As Object, e As WizardArgs)
        Dim objReportRow As VallaDor.FENSALIX_ReportRow

        ' Raised again on every arrival so the SelectedValue assignments below do not fire
        ' StoreChanges and PreviewReport; the Finally block always clears it, even when an
        ' exception is rethrown.
        m_blnIsInitialising = True
        btnPaperNotes.Visible = Not VallaDor.FENSALIXFeatures.RestrictedReportBuilder
        Try
            'Populate the template drop-down list to contain each
            'of the templates available, leaving the 'selected
            'template' to whatever has been selected by the user.
            InitialiseLayoutDropDownList()

            'Ensure that the template is chosen.
            objReportRow = ReportDefinition.Report(0)

            If Len(objReportRow.PaperReportTemplateName) > 0 Then
                cboTemplate.SelectedValue = objReportRow.PaperReportTemplateName
                'If the report template selected is not in the list
                'of available report templates, then use the default
                'template.
                If cboTemplate.SelectedItem Is Nothing Then
                    ' A stored name that is not in the list leaves SelectedItem as Nothing. The
                    ' default is shown but is only written to the row when StoreChanges runs.
                    cboTemplate.SelectedValue = m_DefaultTemplate
                End If
            Else
                ' An empty template name is written back to the row at once, unlike an unlisted
                ' name above.
                objReportRow.PaperReportTemplateName = m_DefaultTemplate
                cboTemplate.SelectedValue = m_DefaultTemplate
            End If

            objReportRow = Nothing

            'Refresh the report (as long as we are not currently moving
            'through the wizard).
            If Not e.IsPassingThrough Then
                PreviewReport()
            End If
        Catch exUnexpected As Exception
            'Throw the exception.
            Throw
        Finally
            m_blnIsInitialising = False
        End Try
    End Sub


    Private Sub FENSALIXReportBuilderStep_PaperLayout_ChildFormClosed(sender As Object, e As System.Windows.Forms.FormClosedEventArgs) Handles Me.ChildFormClosed
        ' Child forms may close while another step is showing; only the current step rebuilds its
        ' preview.
        If IsCurrentStep Then
            PreviewReport()
        End If
    End Sub


    Protected Overridable Sub InitialiseLayoutDropDownList()
        FENSALIXReportLibrary.LoadReportLayoutDropdownList(cboTemplate, Me)
    End Sub

    Protected Overrides Sub OnWizardCancelStep(sender As Object, e As WizardArgs)
        ' Cancelling still saves the selected template, the same as validating the step.
        StoreChanges()
    End Sub

    Protected Overridable Sub StoreChanges()
        ReportDefinition.Report(0).PaperReportTemplateName = cboTemplate.SelectedValue.ToString()
    End Sub

    Protected Overrides Sub OnWizardValidateStep(sender As Object, e As WizardArgs)
        StoreChanges()
    End Sub

    Private Sub cboTemplate_SelectedValueChanged(sender As Object, e As System.EventArgs) Handles cboTemplate.SelectedValueChanged
        ' Store first, because the validity check and the preview both read the template name from
        ' ReportDefinition.
        If Not m_blnIsInitialising Then
            'The cboTemplate box stores its 'value' in the 'Value' property of the selected item,
            'NOT in its 'Selected' property, so we must store it manually here.
            StoreChanges()

            'We often get to this point if the layout selected by the user
            'is invalid [either no longer exists or it is not valid for
            'this report type].  In such an instance, we display a message
            'to warn the user that the template may be invalid, and then refresh
            FENSALIXReportLibrary.ShowInvalidMessageIfTemplateNotValid(ReportDefinition, FindForm(), cboTemplate)
            PreviewReport()
        End If
    End Sub

    Protected Overridable ReadOnly Property ReportViewerHelper As FENSALIXReportViewerHelperWinForms
        Get
            ' Created once on first use and reused for every preview. The Disposed handler
            ' releases it only if it was created.
            If m_ReportViewerHelper Is Nothing Then
                m_ReportViewerHelper = VallaDor.FENSALIXObjectFactory.CreateObject(Of FENSALIXReportViewerHelperWinForms)()
            End If
            Return m_ReportViewerHelper
        End Get
    End Property
    Private m_ReportViewerHelper As FENSALIXReportViewerHelperWinForms

    Protected Overridable Sub PreviewReport()
        Dim objReportViewerHelper As FENSALIXReportViewerHelperWinForms
        Dim objDataLoader As VallaDor.CCCbaseReportDataLoader

        objReportViewerHelper = ReportViewerHelper
        objReportViewerHelper.Initialise(ctlReportViewer)

        'Populate the report.  Important to populate using the 'cloned' report
        'definition, NOT the original report definition retrieved from the database,
        'as we do not want to store all the shenanigans we will be getting up to.
        objDataLoader = VallaDor.CCCbaseReportDataLoader.CreateReportLoader(ReportDefinition, True)
        objReportViewerHelper.LoadReportDefinition(ReportDefinition, objDataLoader)
    End Sub

    Private Sub FENSALIXReportBuilderStep_SubreportLayout_Disposed(sender As Object, e As EventArgs) Handles Me.Disposed
        If m_ReportViewerHelper IsNot Nothing Then
            m_ReportViewerHelper.Dispose()
        End If
    End Sub

    Private Sub btnPaperNotes_Click(sender As Object, e As EventArgs) Handles btnPaperNotes.Click
        Dim objNotesForm As FENSALIXReportBuilder_ReportPaperLastPageNotes
        Dim objReportRow As VallaDor.FENSALIX_ReportRow

        'Get a new last page notes form, and display it to user.
        objNotesForm = VallaDor.FENSALIXObjectFactory.CreateObject(Of FENSALIXReportBuilder_ReportPaperLastPageNotes)(Me)
        ' The notes form edits a copy of the report row. The preview is refreshed in the
        ' ChildFormClosed handler once the form closes.
        objReportRow = VallaDor.CCCReportDataSet.CreateReportDataSetCopyForOriginalReportRow(ReportDefinition.Report(0))
        objNotesForm.InitialiseFormForDataRow(objReportRow, False)

        OpenChildForm(objNotesForm)
    End Sub
End Class
