Imports EvlaVan.TorbeRel.VallaDor

''' <summary>
''' Wizard step of the report builder, the message builder and the message sender that edits the
''' document template of the report: its text (DocumentText, with data fields, commands and repeat
''' sections), its format (DocumentTypeID) and whether it is edited outside the wizard
''' (DocumentEditExternally). Restricted mode hides the repeat-section button.
''' </summary>
Public Class FENSALIXReportBuilderStep_DocumentLayout
    Inherits FENSALIXBaseWizardStep

    Private m_blnRestrictedFeaturesMode As Boolean = False

    Public Sub New()
        InitializeComponent()
        cboDocumentType.DataSource = [Enum].GetValues(GetType(TextFormat))
    End Sub

    Public Property RestrictedFeaturesMode() As Boolean
        Get
            Return m_blnRestrictedFeaturesMode
        End Get
        Set(value As Boolean)
            m_blnRestrictedFeaturesMode = value
            btnAddSection.Visible = Not m_blnRestrictedFeaturesMode
        End Set
    End Property

    Public ReadOnly Property MyWizard() As ICCCMessageWizard
        Get
            Return MyBase.MyWizard
        End Get
    End Property

    Public ReadOnly Property MyReportDefinition() As CCCReportDataSet
        Get
            Return MyWizard.ReportDefinition
        End Get
    End Property

    Private ReadOnly Property SelectedDocumentType() As TextFormat
        Get
            Return CType(cboDocumentType.SelectedItem, TextFormat)
        End Get
    End Property

    ''' <summary>Puts the text at the caret (replacing any selection) and returns focus to the editor.</summary>
    Public Sub SetDocumentSelectedText(ByVal Text As String)
        txtDocument.SelectedText = Text
        txtDocument.Focus()
    End Sub

    Protected Overridable Sub StoreData()
        With MyReportDefinition.ReportRow
            .DocumentTypeID = SelectedDocumentType
            .DocumentText = If(SelectedDocumentType = TextFormat.RichTextFile, txtDocument.Rtf, txtDocument.Text)
            .DocumentEditExternally = chkEditExternally.Checked
        End With
    End Sub

    Protected Overrides Sub OnWizardArriveAtStep(ByVal sender As Object, ByVal e As WizardArgs)
        cboDataField.DataSource = FENSALIXDocumentLibrary.GetListOfFields(MyReportDefinition, True, True)
        cboCommand.DataSource = FENSALIXMessageLibrary.GetListOfMessageCommands
        MyReportDefinition.Report.EnsureDocumentTextIsLoaded(MyReportDefinition.ReportRow)
        With MyReportDefinition.ReportRow
            cboDocumentType.SelectedItem = .DocumentTypeID.GetValueOrDefault(TextFormat.RichTextFile)
            ' Rich text is loaded as RTF only when the stored text is RTF markup.
            If SelectedDocumentType = TextFormat.RichTextFile AndAlso Convert.ToString(.DocumentText).StartsWith("{\rtf", StringComparison.OrdinalIgnoreCase) Then
                txtDocument.Rtf = .DocumentText
            Else
                txtDocument.Text = Convert.ToString(.DocumentText)
            End If
            chkEditExternally.Checked = .DocumentEditExternally.GetValueOrDefault
        End With
    End Sub

    Protected Overrides Sub OnWizardCancelStep(ByVal sender As Object, ByVal e As WizardArgs)
        StoreData()
    End Sub

    Protected Overrides Sub OnWizardValidateStep(ByVal sender As Object, ByVal e As WizardArgs)
        StoreData()
        If e.Direction = NavigationDirection.Forward Then
            'Ensure that field codes used in the document match up with the columns defined in the report
            e.BrokenRules.AppendRules(MyReportDefinition.ValidateMessageFields)
            If e.BrokenRules.IsAllValid Then
                e.BrokenRules.AppendRules(MyReportDefinition.ValidateRepeatSection)
            End If
        End If
    End Sub

    Private Sub btnAddDataField_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnAddDataField.Click
        If cboDataField.SelectedItem IsNot Nothing Then SetDocumentSelectedText(CStr(cboDataField.SelectedItem))
    End Sub

    Private Sub btnAddCommand_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnAddCommand.Click
        If cboCommand.SelectedItem IsNot Nothing Then SetDocumentSelectedText(CStr(cboCommand.SelectedItem))
    End Sub

    Private Sub btnAddSection_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnAddSection.Click
        OpenChildForm(New FENSALIXReportBuilder_DocumentAddRepeatSection(MyReportDefinition))
    End Sub

    Private Sub FENSALIXReportBuilderStep_DocumentLayout_ChildFormClosed(ByVal sender As Object, ByVal e As FormClosedEventArgs) Handles Me.ChildFormClosed
        Dim repeatSectionForm = TryCast(sender, FENSALIXReportBuilder_DocumentAddRepeatSection)
        If repeatSectionForm IsNot Nothing AndAlso repeatSectionForm.DialogResult = DialogResult.OK Then
            SetDocumentSelectedText(FENSALIXDocumentLibrary.GenerateRepeatSectionText(txtDocument.SelectedText, repeatSectionForm.chkPageBreak.Checked, repeatSectionForm.SelectedReportColumns))
        End If
    End Sub

End Class
