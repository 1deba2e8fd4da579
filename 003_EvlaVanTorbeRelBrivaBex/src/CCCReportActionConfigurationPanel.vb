' Lets a user set up a report action of a task step: whether the report goes to email or to a
' file, its format, when it is sent, ZIP compression with a password, the sender address and the
' report criteria. Initialise loads the stored action data into the controls and only then sets
' HasInitialiseFinished, so SetControls may start showing the tab pages that fit the output mode
' and task type. Change handlers raise OnActionDataChanged, and
' CopyValuesFromControlsIntoActionData writes the criteria and then every other control value back
' into ActionData. Criteria pass from ActionData.Criteria through m_CriteriaValues and m_Views
' into pnlCriteria, and return the same way when the criteria panel's data view changes.
Option Strict On
Option Explicit On

Imports EvlaVan.TorbeRel.VallaDor

''' <summary>
''' The controls, ActionData, TaskType and the configured task rows used below are not declared here
''' and come from the base types.
''' </summary>
Public Class CCCReportActionConfigurationPanel
    Inherits CCCReportActionConfigurationPanelInner

    ''' <summary>
    ''' The data source and report data views built by SetupCriteria, or Nothing when no report is
    ''' selected; saving criteria is skipped while it is Nothing.
    ''' </summary>
    Private m_Views As CCCReportUserViews
    ''' <summary>
    ''' Replaced with a fresh instance each time InitialiseCriteriaPanel runs, so values from an
    ''' earlier report are not carried over.
    ''' </summary>
    Private m_CriteriaValues As New CCCCriteriaValues

    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' With messaging on, new panels default to email output in plain text; otherwise the email
        ' option is disabled.
        If CCCFeatures.IsMessagingEnabled Then
            Me.optOutputReportToEmail.Checked = True
            Me.optEmailFormatPlainText.Checked = True
        Else
            Me.optOutputReportToEmail.Enabled = False
        End If

    End Sub

#Region " Fields "
    ''' <summary>
    ''' Gate for SetControls: setting option values in Initialise raises CheckedChanged events, and
    ''' until this is True those events do not rebuild tabs or initialise the criteria panel with
    ''' half-loaded data.
    ''' </summary>
    Private Property HasInitialiseFinished As Boolean = False
#End Region

#Region " Control Manipulation Methods "

    Private Sub SetControls()

        If HasInitialiseFinished Then

            ' Only one of the email and file pages is shown at a time, following the output
            ' option.
            If Me.optOutputReportToEmail.Checked Then
                Me.pagEmail.TabVisible = True
                Me.pagFile.TabVisible = False
            Else
                Me.pagFile.TabVisible = True
                Me.pagEmail.TabVisible = False
            End If

            ' Each email body editor is shown only while its format option is checked.
            Me.txtPlainText.Visible = (Me.optEmailFormatPlainText.Checked)
            Me.txtHTML.Visible = (Me.optEmailFormatHTML.Checked)

            Select Case Me.TaskType
                Case TaskTriggerType.DataSource

                    Me.pagReportCriteria.TabVisible = False

                    ' The links page is only offered once a trigger data source has been chosen on
                    ' the configured task.
                    If Me.ConfiguredTaskRow.TriggerDataSourceID.HasValue Then
                        Me.pagLinks.TabVisible = True
                        Me.CccReportMessageLinkPanel1.Initialise(Me, Me.SelectedReport, Me.ConfiguredTaskStepRow)
                    Else
                        Me.pagLinks.TabVisible = False
                    End If

                Case TaskTriggerType.DataSource

                    Me.pagReportCriteria.TabVisible = False
                    Me.pagLinks.TabVisible = True
                    Me.CccReportMessageLinkPanel1.Initialise(Me, Me.SelectedReport, Me.ConfiguredTaskStepRow)

                ' For scheduled tasks the criteria page replaces the links page, and the criteria
                ' panel is rebuilt each time SetControls runs.
                Case TaskTriggerType.DataSource, TaskTriggerType.Scheduled
                    Me.pagReportCriteria.TabVisible = True
                    Me.pagLinks.TabVisible = False

                    Me.InitialiseCriteriaPanel()

            End Select

        End If

    End Sub

#End Region

#Region " Form Loading "

    Public Overrides Sub Initialise(ByVal TaskStepRow As CCC_Task_ConfiguredTask_StepRow)
        ' The base call must run first so that ActionData and ConfiguredTaskStepRow are set before
        ' they are read below.
        MyBase.Initialise(TaskStepRow)

        If Me.SelectedReport IsNot Nothing Then
            ' Sets up the format options and loads the render format list; skipped when the step
            ' has no action, so those controls keep their defaults.
            SetupReportFormat()
        End If

        If Me.ActionData.OutputReportTo = CCCReportActionData.ReportOutputMode.Email Then
            Me.optOutputReportToEmail.Checked = True
        Else
            Me.optOutputReportToFile.Checked = True
        End If

        If Me.ActionData.SendMode = CCCReportActionData.ReportSendMode.Always Then
            Me.optAlwaysSend.Checked = True
        Else
            Me.optOnlySendWhenThereIsData.Checked = True
        End If

        ' Only the fields of the stored output mode are loaded; the other mode's fields stay as
        ' the designer left them.
        If Me.optOutputReportToEmail.Checked Then

            If Me.ActionData.EmailFormat = Global.EvlaVan.TorbeRel.VallaDor.TextFormat.HTML Then
                Me.optEmailFormatHTML.Checked = True
            Else
                Me.optEmailFormatPlainText.Checked = True
            End If

            Me.txtToAddress.Text = Me.ActionData.EmailToAddress
            Me.txtCCAddress.Text = Me.ActionData.EmailToCCAddress
            Me.txtBccAddress.Text = Me.ActionData.EmailToBccAddress
            Me.txtEmailSubject.Text = Me.ActionData.EmailSubject

            If Me.optEmailFormatHTML.Checked Then
                ' Bare LF line breaks in the stored body become CRLF for the editor, e.g. "a" LF
                ' "b" turns into "a" CRLF "b".
                Me.txtHTML.HtmlText = Me.ActionData.EmailBody.Replace(vbLf, vbCrLf)
            Else
                Me.txtPlainText.Text = Me.ActionData.EmailBody.Replace(vbLf, vbCrLf)
            End If

        Else
            Me.txtFilename.Text = Me.ActionData.FilePath
        End If

        ' Both password boxes get the stored password so a reloaded action passes the match check
        ' in ValidatePanel.
        Me.chkShouldZipGeneratedFile.Checked = Me.ActionData.ShouldZipGeneratedFile

        If Me.ActionData.ShouldZipGeneratedFile Then
            Me.txtPasswordForZippedFile1.Text = Me.ActionData.PasswordForZippedFile
            Me.txtPasswordForZippedFile2.Text = Me.ActionData.PasswordForZippedFile
        Else
            Me.txtPasswordForZippedFile1.Text = ""
            Me.txtPasswordForZippedFile2.Text = ""
        End If

        SetZIPFilePasswordControls()

        ' Set before the last two calls so SetControls really updates the tabs at the end of
        ' loading.
        HasInitialiseFinished = True
        ' Convert.ToString turns a Nothing address into an empty string, which selects no sender.
        Me.LoadEmailFromAddressCombo(Convert.ToString(ActionData.EmailFromAddress))
        Me.SetControls()
    End Sub

    ''' <summary>
    ''' Falls back to Export whenever neither Paper nor Document is checked.
    ''' </summary>
    Protected ReadOnly Property SelectedReportFormat As ReportFormat
        Get
            If Me.optReportFormatPaper.Checked Then
                Return ReportFormat.Paper
            ElseIf Me.optReportFormatDocument.Checked Then
                Return ReportFormat.Document
            Else
                Return ReportFormat.Export
            End If
        End Get
    End Property

    Protected ReadOnly Property SelectedPaperRenderFormat As RenderFormat
        Get
            If Me.SelectedReportFormat = ReportFormat.Paper AndAlso Me.cboRenderFormat.SelectedValue IsNot Nothing Then
                Return CCCDataTypeConverter.Convert(Of RenderFormat)(Me.cboRenderFormat.SelectedValue)
            Else
                ' Returning Nothing from an enum property gives that enum's default value, so
                ' non-paper formats or an empty combo store the default render format.
                Return Nothing
            End If
        End Get
    End Property

    Protected Overrides Sub CopyValuesFromControlsIntoActionData()
        ' Criteria are written into ActionData.Criteria before SaveActionData stores the remaining
        ' control values.
        If m_Views IsNot Nothing Then
            Me.SaveCriteria(m_Views.UserDataViewDataSource, _
                m_Views.UserDataViewReport)
        End If
        SaveActionData()
    End Sub

    Public Overrides Function ValidatePanel() As CCCBrokenRulesList
        Dim res As CCCBrokenRulesList = MyBase.ValidatePanel()

        ' The link panel is validated for every task type except DataSource and Scheduled.
        If Not (Me.TaskType = TaskTriggerType.DataSource Or Me.TaskType = TaskTriggerType.Scheduled) Then
            res.AppendRules(Me.CccReportMessageLinkPanel1.ValidatePanel())
        End If


        If Me.chkShouldZipGeneratedFile.Checked Then
            ' A mismatch adds a strict rule, e.g. "abc" against "abd"; two empty boxes match and
            ' pass.
            If Me.txtPasswordForZippedFile1.Text <> Me.txtPasswordForZippedFile2.Text Then
                res.Add("The option ""Should Zip (Compress) Generated File"" is enabled, but the entered passwords for the ZIP file do not match", EnforcementLevel.StrictEnforcement)
            End If
        End If

        Return res
    End Function

#End Region

    Private Sub optOutputReportToEmail_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optOutputReportToEmail.CheckedChanged
        Me.OnActionDataChanged()
        Me.SetControls()
    End Sub

    Private Sub optEmailFormatPlainText_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optEmailFormatPlainText.CheckedChanged
        ' Only the plain text option is handled here; when it shares a group with the HTML option,
        ' checking HTML unchecks it and this handler still runs.
        Me.OnActionDataChanged()
        Me.SetControls()
    End Sub


    Private Function FindSaveFileFilterMask() As String

        ' ZIP compression takes precedence over the report format when choosing the file filter.
        If Me.chkShouldZipGeneratedFile.Checked Then
            Return "ZIP Files|*.zip"
        ElseIf Me.SelectedReportFormat = ReportFormat.Paper Then

            If Me.SelectedPaperRenderFormat = RenderFormat.Word Then
                Return "Word Files|*.doc"
            ElseIf Me.SelectedPaperRenderFormat = RenderFormat.Excel Then
                Return "Excel Files|*.xls"
            Else
                Return "PDF Files|*.pdf"
            End If

        ElseIf Me.SelectedReportFormat = ReportFormat.Document Then

            ' The first row of the report's Report table decides the extension; GetValueOrDefault
            ' makes a missing type fall through to the RTF filter.
            If Me.SelectedReport.Report.Item(0).DocumentTypeID.GetValueOrDefault = TextFormat.PlainTextFile Then
                Return "Plain Text Files|*.txt"

            ElseIf Me.SelectedReport.Report.Item(0).DocumentTypeID.GetValueOrDefault = TextFormat.XML Then
                Return "Word XML Files|*.xml"

            Else
                Return "Rich Text Files|*.rtf"
            End If

        Else

            If Me.SelectedReport.Report.Item(0).ExportFormatID.GetValueOrDefault = ExportFormat.ExportCSV Then
                Return "CSV Files|*.csv"

            ElseIf Me.SelectedReport.Report.Item(0).ExportFormatID.GetValueOrDefault = ExportFormat.ExportExcel Then
                Return "Excel XML Files|*.xlsx"

            ElseIf Me.SelectedReport.Report.Item(0).ExportFormatID.GetValueOrDefault = ExportFormat.ExportXML Then
                Return "XML Files|*.xml"
            ElseIf Len(Me.SelectedReport.Report.Item(0).ExportFileExtension) > 0 Then
                Return String.Format("{0} Files|*.{1}", UCase(Me.SelectedReport.Report.Item(0).ExportFileExtension), Me.SelectedReport.Report.Item(0).ExportFileExtension)
            End If

        End If

        Return "All Files|*.*"

    End Function

    Private Sub btnSelectFile_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSelectFile.Click

        ' The filter is worked out just before the dialog opens so it reflects the current ZIP and
        ' format options.
        Me.SaveFileDialog1.Filter = Me.FindSaveFileFilterMask()

        If Me.SaveFileDialog1.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
            ' A cancelled dialog leaves the current file name unchanged.
            Me.txtFilename.Text = Me.SaveFileDialog1.FileName()
        End If

    End Sub

#Region " Control Updating Methods "

    Private Sub SaveActionData()

        If Me.optAlwaysSend.Checked Then
            Me.ActionData.SendMode = CCCReportActionData.ReportSendMode.Always
        Else
            Me.ActionData.SendMode = CCCReportActionData.ReportSendMode.OnlyWhenThereIsData
        End If

        If Me.optOutputReportToEmail.Checked Then
            Me.ActionData.OutputReportTo = CCCReportActionData.ReportOutputMode.Email
            ' Choosing email clears the file settings in ActionData, and choosing file clears the
            ' email settings below, so only one output mode's data is kept.
            Me.ActionData.ClearFileData()

            If Me.optEmailFormatHTML.Checked Then
                Me.ActionData.EmailFormat = TextFormat.HTML
            Else
                ' With HTML not selected, the plain text option is forced on so the controls agree
                ' with the PlainTextFile format written next.
                Me.optEmailFormatPlainText.Checked = True
                Me.ActionData.EmailFormat = TextFormat.PlainTextFile
            End If

            Me.ActionData.EmailToAddress = Me.txtToAddress.Text
            Me.ActionData.EmailToCCAddress = Me.txtCCAddress.Text
            Me.ActionData.EmailToBccAddress = Me.txtBccAddress.Text
            Me.ActionData.EmailSubject = Me.txtEmailSubject.Text

            If Me.optEmailFormatHTML.Checked Then
                Me.ActionData.EmailBody = Me.txtHTML.HtmlText
            Else
                Me.ActionData.EmailBody = Me.txtPlainText.Text()
            End If

        Else
            Me.ActionData.OutputReportTo = CCCReportActionData.ReportOutputMode.File
            Me.ActionData.ClearEmailData()
            Me.ActionData.EmailFormat = TextFormat.PlainTextFile
            Me.ActionData.FilePath = Me.txtFilename.Text
        End If

        If Me.chkShouldZipGeneratedFile.Checked Then
            Me.ActionData.ShouldZipGeneratedFile = True
            ' Only the first box is stored; ValidatePanel has already required both boxes to
            ' match.
            Me.ActionData.PasswordForZippedFile = Me.txtPasswordForZippedFile1.Text
        Else
            Me.ActionData.ShouldZipGeneratedFile = False
            ' Turning ZIP off removes any stored password.
            Me.ActionData.PasswordForZippedFile = Nothing
        End If

        Me.ActionData.OutputReportFormat = SelectedReportFormat
        ' Gets the enum default unless the Paper format is selected, as SelectedPaperRenderFormat
        ' returns.
        Me.ActionData.PaperRenderFormat = SelectedPaperRenderFormat

        Me.ActionData.EmailFromAddress = Convert.ToString(Me.cboFromEmailAddress.SelectedValue)

    End Sub

#End Region

#Region " Selected Report Properties "

    Private Sub InitialiseCriteriaPanel()

        ' Removing before adding keeps exactly one subscription, since SetControls may call this
        ' method many times.
        RemoveHandler Me.pnlCriteria.DataViewChanged, AddressOf DataViewUpdatedHandler
        AddHandler Me.pnlCriteria.DataViewChanged, AddressOf DataViewUpdatedHandler

        m_CriteriaValues = New CCCCriteriaValues

        ' SetupCriteria must run first because it creates the m_Views used just below.
        SetupCriteria()

        If m_Views IsNot Nothing Then
            ' Both views are stored into the new m_CriteriaValues straight after setup.
            StoreCriteria(m_Views.UserDataViewReport)
            StoreCriteria(m_Views.UserDataViewDataSource)
        End If

    End Sub

    <System.ComponentModel.Browsable(False)> _
    Public ReadOnly Property SelectedReport() As CCCReportDataSet
        Get
            ' ActionID is nullable; with no value there is no report. Each read looks the report
            ' up again through CCCMetaData.FindReport.
            If Me.ConfiguredTaskStepRow.ActionID Is Nothing Then
                Return Nothing
            Else
                Return CCCMetaData.FindReport(Me.ConfiguredTaskStepRow.ActionID.GetValueOrDefault)
            End If
        End Get
    End Property

    Protected Overridable Sub StoreCriteria(ByVal Criteria As CCCDataViewDataSet)
        CCCReportDataSet.StoreCriteria(m_CriteriaValues, Criteria, Me.ConfiguredTaskStepRow.ActionID.GetValueOrDefault)
    End Sub

    Protected Overridable Sub SetupCriteria()

        Dim Report As CCCReportDataSet = SelectedReport

        If Report IsNot Nothing Then
            ' Builds the views from the stored ActionData.Criteria and m_CriteriaValues and hands
            ' them to the criteria panel.
            m_Views = Report.InitialiseAndSetupCriteria(m_CriteriaValues, ActionData.Criteria, True)
            Me.pnlCriteria.Initialise(m_Views)
        Else
            m_Views = Nothing
            Me.pnlCriteria.Initialise(Nothing)
        End If

    End Sub

    Protected Overridable Sub DataViewUpdatedHandler(ByVal sender As Object, ByVal e As CCCDataViewChangedEventArgs)
        OnActionDataChanged()

        ' On each change both views are stored into m_CriteriaValues and then saved into
        ' ActionData.Criteria, so ActionData stays current without waiting for
        ' CopyValuesFromControlsIntoActionData.
        If m_Views IsNot Nothing Then
            StoreCriteria(m_Views.UserDataViewDataSource)
            StoreCriteria(m_Views.UserDataViewReport)

            SaveCriteria(m_Views.UserDataViewDataSource, _
                m_Views.UserDataViewReport)
        End If

    End Sub

    Protected Overridable Sub SaveCriteria(ByVal CriteriaDataSource As CCCDataViewDataSet, ByVal CriteriaReport As CCCDataViewDataSet)
        CCCActionPanelLibrary.SaveCriteria(ActionData.Criteria, CriteriaDataSource, CriteriaReport)
    End Sub

#End Region

    Private Sub txtFilename_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtFilename.TextChanged, txtToAddress.TextChanged, txtBccAddress.TextChanged, txtCCAddress.TextChanged, txtPlainText.PlainTextChanged
        OnActionDataChanged()
    End Sub

    Private Sub optReportFormat_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optReportFormatDocument.CheckedChanged, optReportFormatPaper.CheckedChanged, optReportFormatExport.CheckedChanged
        ' Changing the report format clears the file name, so a new one is picked with the filter
        ' for the new format; this runs for both the option being unchecked and the one being
        ' checked.
        Me.txtFilename.Clear()
        ' The render format list only applies to the Paper format.
        Me.cboRenderFormat.Enabled = Me.optReportFormatPaper.Checked
        MyBase.OnActionDataChanged()
    End Sub

    Private Sub optAlwaysSend_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optAlwaysSend.CheckedChanged
        OnActionDataChanged()
    End Sub

    Private Sub txtEmailSubject_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtEmailSubject.TextChanged
        OnActionDataChanged()
    End Sub

#Region " Render Formats "

    ''' <summary>
    ''' Offers the formats the selected report has and checks the stored one (the first the report
    ''' has where it lacks the stored one); the render formats are loaded with the stored one picked.
    ''' </summary>
    Private Sub SetupReportFormat()
        ' The list must be loaded before the stored render format is selected further down.
        LoadRenderFormatDropdownList()

        With Me.SelectedReport.Report(0)
            Me.optReportFormatPaper.Enabled = .IsPaper.GetValueOrDefault
            Me.optReportFormatDocument.Enabled = .IsDocument.GetValueOrDefault
            Me.optReportFormatExport.Enabled = .IsExport.GetValueOrDefault
        End With

        ' Example: stored Document, report without Document but with Paper, gives Paper; stored
        ' Export, report with only Document, gives Document; a report with no format enabled gets
        ' Paper.
        If Me.ActionData.OutputReportFormat = ReportFormat.Document AndAlso Me.optReportFormatDocument.Enabled Then
            Me.optReportFormatDocument.Checked = True
        ElseIf Me.ActionData.OutputReportFormat = ReportFormat.Export AndAlso Me.optReportFormatExport.Enabled Then
            Me.optReportFormatExport.Checked = True
        ElseIf Me.optReportFormatPaper.Enabled OrElse Not (Me.optReportFormatDocument.Enabled OrElse Me.optReportFormatExport.Enabled) Then
            Me.optReportFormatPaper.Checked = True
        ElseIf Me.optReportFormatDocument.Enabled Then
            Me.optReportFormatDocument.Checked = True
        Else
            Me.optReportFormatExport.Checked = True
        End If

        ' The enum is passed as an Integer to match the values loaded into the combo.
        Me.cboRenderFormat.SelectedValue = CInt(Me.ActionData.PaperRenderFormat)
        Me.cboRenderFormat.Enabled = Me.optReportFormatPaper.Checked
    End Sub

    Protected Overridable Sub LoadRenderFormatDropdownList()

        Dim lookup As CCCLookup

        ' The combo values come from the RenderFormat enum, with PDF passed as the default.
        lookup = CCCLookupFactory.GetLookupFromEnum(Of RenderFormat)(True, "PaperRenderFormat", RenderFormat.PDF)
        CCCLookupFieldLibrary.LoadComboBox(Me.cboRenderFormat, lookup)

    End Sub

    Private Sub cboRenderFormat_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboRenderFormat.ValueChanged
        Me.OnActionDataChanged()
    End Sub

#End Region

#Region "ZIP File Password"


    Private Sub chkShouldZipGeneratedFile_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkShouldZipGeneratedFile.CheckedChanged
        ' The password controls are enabled or disabled before the change is reported.
        SetZIPFilePasswordControls()
        Me.OnActionDataChanged()

    End Sub

    Private Sub txtPasswordForZippedFile1_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtPasswordForZippedFile1.TextChanged
        OnActionDataChanged()
    End Sub

    Private Sub txtPasswordForZippedFile2_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtPasswordForZippedFile2.TextChanged
        OnActionDataChanged()
    End Sub

#End Region

#Region "Email From Address"

    Private Sub btnFromAddress_Click(sender As Object, e As EventArgs) Handles btnFromAddress.Click

        Dim FromAddressDialog As CCCEmailFromAddressListForm
        FromAddressDialog = CCCObjectFactory.CreateObject(Of CCCEmailFromAddressListForm)(Me)

        ' Opens the sender address maintenance form with the current value; the combo's data is
        ' maintained through the form using the EmailAddress field.
        Me.cboFromEmailAddress.MaintainDataForCombo(FromAddressDialog, CCCDataTypeConverter.Convert(Of String)(Me.cboFromEmailAddress.Value), "EmailAddress")

    End Sub

    Private Sub SetZIPFilePasswordControls()
        Dim ShouldZipFile As Boolean

        ShouldZipFile = Me.chkShouldZipGeneratedFile.Checked

        ' Labels and boxes for both passwords follow the ZIP checkbox, so passwords can only be
        ' typed while compression is on.
        Me.lblPasswordForZippedFile1.Enabled = ShouldZipFile
        Me.lblPasswordForZippedFile1_LeaveBlank.Enabled = ShouldZipFile
        Me.lblPasswordForZippedFile2.Enabled = ShouldZipFile
        Me.txtPasswordForZippedFile1.Enabled = ShouldZipFile
        Me.txtPasswordForZippedFile2.Enabled = ShouldZipFile
    End Sub

    Private Sub LoadEmailFromAddressCombo(ByVal CurrentEmailFromAddress As String)
        Dim SenderDataTable As CCC_EmailFromAddressDataTable
        Dim View As CCCDataViewDataSet
        Dim SenderLookup As CCCLookup

        ' The lookup is rebuilt from a new data table each time this runs, so addresses added
        ' since the last load are included.
        SenderDataTable = CCCObjectFactory.CreateObject(Of CCC_EmailFromAddressDataTable)()

        View = CCCDataViewDataSet.CreateDataViewDefault(SenderDataTable)
        View.Columns.AddAllColumns(False, False)
        ' Rows are ordered by the IsFixed column descending first, then by address ascending.
        View.SortOrders.SetColumnSortOrder(SortDirection.Descending, SenderDataTable.IsFixedColumn)
        View.SortOrders.SetColumnSortOrder(SortDirection.Ascending, SenderDataTable.EmailAddressColumn)

        SenderLookup = New CCCLookup(SenderDataTable, View, SenderDataTable.EmailAddressColumn)
        Me.cboFromEmailAddress.Lookup = SenderLookup

        ' Len of Nothing is 0 in VB, so both a Nothing and an empty address select the empty
        ' value.
        If Len(CurrentEmailFromAddress) > 0 Then
            Me.cboFromEmailAddress.SelectedValue = CurrentEmailFromAddress
        Else
            Me.cboFromEmailAddress.SelectedValue = ""
        End If

    End Sub

    Private Sub cboFromEmailAddress_ValueChanged(sender As Object, e As EventArgs) Handles cboFromEmailAddress.ValueChanged
        Me.OnActionDataChanged()
    End Sub


#End Region


End Class
