' Generates the pending batch of email messages when the wizard reaches this step going forward,
' then shows every generated email in a grid so the user can review them and pick a send time.
' Generation runs through the wizard's message writer, which reports progress to ProgressChanged
' while a loading panel is shown. The grid is then filtered to the writer's PendingID. The send
' time is kept in MyWizard.SendDate, where Nothing means send now. LoadDueDateValues reads it on
' arrival, and SaveDueDateValues writes it back on validation in either direction.
Option Explicit On
Option Strict On

Imports EvlaVan.TorbeRel.VallaDor

Public Class CCCMessageSenderStep_PreviewEmails
    Inherits CCCBaseWizardStep

#Region " Constructors "
    Public Sub New()
        ' This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub
#End Region

#Region " Properties "
    ''' <summary>
    ''' Shadows the base property with a typed view; CType throws InvalidCastException if the
    ''' hosting wizard is not a CCCMessageSender.
    ''' </summary>
    Public Shadows ReadOnly Property MyWizard() As CCCMessageSender
        Get
            Return CType(MyBase.MyWizard, CCCMessageSender)
        End Get
    End Property

    ''' <summary>
    ''' Later code reads Report.Item(0), so the definition is expected to hold at least one report
    ''' row.
    ''' </summary>
    Public ReadOnly Property MyReportDefinition() As CCCReportDataSet
        Get
            Return MyWizard.ReportDefinition
        End Get
    End Property
#End Region

#Region " User defined subs/Functions "
    ''' <summary>
    ''' Both options are cleared before one is set, so exactly one ends up checked. With no SendDate
    ''' the picker still gets the current time but is flagged null, so a sensible date is ready if
    ''' the user switches to a specified time.
    ''' </summary>
    Private Sub LoadDueDateValues()
        optSendWhenSpecified.Checked = False
        optSendNow.Checked = False

        If MyWizard.SendDate IsNot Nothing Then
            optSendWhenSpecified.Checked = True
            cboSendNow.Value = MyWizard.SendDate.Value
            cboSendNow.IsNullDate = False

        Else
            optSendNow.Checked = True
            cboSendNow.Value = CCCDateTimeLibrary.Now
            cboSendNow.IsNullDate = True

        End If
    End Sub

    ''' <summary>
    ''' Mirrors LoadDueDateValues: a date is stored only when the specified-time option is checked,
    ''' and Nothing stands for send now.
    ''' </summary>
    Private Sub SaveDueDateValues()
        If optSendWhenSpecified.Checked Then
            MyWizard.SendDate = cboSendNow.Value
        Else
            MyWizard.SendDate = Nothing
        End If
    End Sub

    Private Sub SetPreviewRow()
        ' The grid may not have a DataGrid yet, so the preview settings are skipped until it
        ' exists.
        If grdEmails.DataGrid IsNot Nothing Then

            With grdEmails.DataGrid.RootTable
                .PreviewRow = True
                .PreviewRowLines = UpDownPreviewLines.Value
                ' Shows the plain-text body under each row, using as many lines as the spinner
                ' holds. It relies on BodyPlainTextPreview being added to the view in
                ' LoadEmailGrid.
                .PreviewRowMember = "BodyPlainTextPreview"
                .PreviewRowFormatStyle = New Janus.Windows.GridEX.GridEXFormatStyle
                .PreviewRowFormatStyle.ForeColor = BrivaBexStandardAppearanceLibrary.ReadOnlyColourFieldText
            End With
        End If
    End Sub

    Private Sub LoadEmailGrid()

        '-------------------------------------------------------------------
        'Generate the table and the data view for the Emails Grid
        'IMPORTANT: Be carefull if you change the SQL used to load the data for this grid
        '>>>> , because you could affect the PendingMessage.GenerateMessages code,
        '>>>> as it uses EmailTemplateGridView.LoadEmailEditorTable() to reload the email table
        '-------------------------------------------------------------------

        grdEmails.ViewDetailsCommand.IsVisible = MyReportDefinition.Report.Item(0).CanModifyProcessedMessages.Value
        Dim TempEmailTable As CCC_EmailDataTable = CCCObjectFactory.CreateObject(Of CCC_EmailDataTable)(Me)
        TempEmailTable.AllowReloadData = False

        Dim EmailDataView As CCCDataViewDataSet = CCCDataViewDataSet.CreateDataView(TempEmailTable)
        With EmailDataView
            .Columns.AddPKColumns()
            .Columns.AddAllColumns(False, False)

            .Columns.RemoveRow(TempEmailTable.BodyColumn.ColumnName)
            .Columns.EnsureColumnsAreSelected(True, False, TempEmailTable.RecipientAddressColumn, TempEmailTable.SubjectColumn)
            Dim ErrorMessageColumnRow As CCC_DataView_ColumnRow = .Columns.EnsureColumnIsSelected(True, False, TempEmailTable.ErrorMessageColumn)
            ErrorMessageColumnRow.UseIndicatorIcon = True
            ErrorMessageColumnRow.ColumnWidth = 30
            ErrorMessageColumnRow.AutoAdjustFieldWidth = False
            ErrorMessageColumnRow.Caption = "Info"

            'If there was an error generating an email message then Show the default values on this row
            Dim UnBoundRowsFilter As CCCDataViewDataSet = CCCDataViewDataSet.CreateDataView(TempEmailTable)
            ' Matches rows whose ErrorMessage is not blank; this view is used only as the
            ' condition for the red conditional format below.
            UnBoundRowsFilter.Filters.SetColumnFilter(TempEmailTable.ErrorMessageColumn, "", FilterOperator.OperatorNotIsBlank)
            Dim UnBoundRowsFormat As FENSALIX_DataView_ConditionalFormattingExpressionRow
            ' Rows that failed to generate are drawn white on red, while the narrow "Info" column
            ' shows their error as an icon.
            UnBoundRowsFormat = .Formats.AddRow(Color.White, Color.Red, False, False, False, UnBoundRowsFilter, "")

            ' Brings in the columns that the preview row and the sort below depend on.
            .Columns.EnsureColumnsAreSelected(False, False, TempEmailTable.BodyPlainTextPreviewColumn, TempEmailTable.CreatedDateColumn)

            .SortOrders.SetColumnsSortOrder(SortDirection.Ascending, TempEmailTable.CreatedDateColumn)
            ' Restricts the grid to emails of the current pending batch, so only messages from
            ' this run are listed.
            .Filters.SetColumnFilter(TempEmailTable.PendingIDColumn, MyWizard.MessageWriter.PendingID)
            TempEmailTable.TableAdapter.Load(TempEmailTable, EmailDataView)
            TempEmailTable.HasLoadedData = True
            grdEmails.SetDataSource(TempEmailTable, EmailDataView, True)

            'Block the call here until the table Has loaded and displayed the data
            grdEmails.WaitForDataToLoad()
        End With

        '-------------------------------------------------------------------
    End Sub
#End Region

#Region " Event Handlers "

    ''' <summary>
    ''' The due date is reloaded on every arrival. Generation runs only when moving forward, so
    ''' coming back from a later step redisplays the existing batch without regenerating it. The
    ''' grid is reloaded in both directions.
    ''' </summary>
    Protected Overrides Sub OnWizardArriveAtStep(ByVal sender As Object, ByVal e As WizardArgs)
        LoadDueDateValues()

        If e.Direction = NavigationDirection.Forward Then
            Try
                'Set the cursor to a wait cursor
                Me.Cursor = Cursors.WaitCursor

                'Show the loading data panel
                lblLoadingDataHeading.BackColor = BrivaBexStandardAppearanceLibrary.ControlBackgroundLightColour
                lblLoadingDataHeading.ForeColor = BrivaBexStandardAppearanceLibrary.ControlTextColour
                pnlLoadingData.Visible = True

                '-------------------------------------------------------------------
                'Show Progress Bar and generate the messages 
                '-------------------------------------------------------
                With CType(MyWizard.MessageWriter, CCCEmailMessageWriter)
                    ' Removing before adding keeps a single subscription, so repeated forward
                    ' arrivals do not run ProgressChanged once per earlier visit.
                    RemoveHandler .ProgressChanged, AddressOf ProgressChanged
                    AddHandler .ProgressChanged, AddressOf ProgressChanged
                    .SendMeAnEmailOnError = MyWizard.SendMeAnEmailOnError

                    .InitialiseForProcessing(MyReportDefinition, MyWizard.UserViewReport, MyWizard.UserViewDataSource, MyWizard.UseUserSignature, MyReportDefinition.Report.Item(0).UseGlobalSignature.GetValueOrDefault)
                    .LoadDataForProcessing()

                    ' Large batches need confirmation first. If the user declines, nothing is
                    ' generated, but the grid still loads whatever already exists for the
                    ' PendingID.
                    If .Data.MessageCount > CCCReportLibrary.MessageCountGenerateWarningThreshold Then
                        If CCCMessagePresentation.ShowAskQuestion("You are about to generate " & .Data.MessageCount & " emails, this may take some time." & vbNewLine & _
                                                   "Are you sure you want to continue?", _
                                                   "Confirm generate messages", Nothing, Me) Then
                            .ProcessMessages(CCCAuthenticationLibrary.GetCurrentUserName(Nothing))
                        End If
                    Else
                        .ProcessMessages(CCCAuthenticationLibrary.GetCurrentUserName(Nothing))
                    End If
                End With
                '--------------------------------------------------------------------
                '-------------------------------------------------------------------

            Catch ex As Exception
                ' Rethrowing with Throw keeps the original stack trace, and the Finally block
                ' still restores the cursor and hides the panel.
                Throw
            Finally
                'Restore the default cursor
                Me.Cursor = Cursors.Default

                '----------------------------------
                'Hide the loading data panel
                pnlLoadingData.Visible = False
                '----------------------------------
            End Try

        End If

        LoadEmailGrid()
        SetPreviewRow()
    End Sub

    ''' <summary>
    ''' Moving forward runs ValidateStep, which saves the date; moving back saves it directly, so
    ''' the choice survives a round trip.
    ''' </summary>
    Protected Overrides Sub OnWizardValidateStep(ByVal sender As Object, ByVal e As WizardArgs)
        If e.Direction = NavigationDirection.Forward Then
            'Only Update the table if we are moving forwards
            e.BrokenRules.AppendRules(ValidateStep())

        Else
            SaveDueDateValues()

        End If
    End Sub

    ''' <summary>
    ''' Progress value at the last forced repaint. It starts at 0, so the first report above 5
    ''' percent triggers a repaint.
    ''' </summary>
    Private LastRepaintedProgress As Integer

    Private Sub ProgressChanged(ByVal sender As Object, ByVal e As System.ComponentModel.ProgressChangedEventArgs)
        ' The delta is taken against the value shown at the last repaint, so it measures the jump
        ' since that repaint. For example, going from 40 to 47 gives 7 and forces a repaint, while
        ' going from 40 to 43 does not.
        Dim ProgressDelta As Integer = Math.Abs(LastRepaintedProgress - e.ProgressPercentage)
        ProgressBarLoadingData.Value = e.ProgressPercentage
        If ProgressDelta > 5 Then
            LastRepaintedProgress = e.ProgressPercentage
            ProgressBarLoadingData.Update()
            ' Generation runs on the UI thread, so DoEvents lets the form paint. Throttling
            ' repaints to jumps over 5 percent limits how often this happens.
            Windows.Forms.Application.DoEvents()
        End If
    End Sub

    ''' <summary>
    ''' Removes the failed rows of this batch from the grid's table and records the count returned
    ''' by RemoveErrorMessageRow as the writer's CountOfMessagesSent. It then saves the send date
    ''' when the rule list is valid.
    ''' </summary>
    Private Function ValidateStep() As CCCBrokenRulesList
        Dim Rules As New CCCBrokenRulesList
        Dim EmailTable As CCC_EmailDataTable = grdEmails.GetTable(Of CCC_EmailDataTable)()

        ' Remove any rows with errors...
        MyWizard.MessageWriter.CountOfMessagesSent = EmailTable.RemoveErrorMessageRow(EmailTable, MyWizard.MessageWriter.PendingID)

        If Rules.IsAllValid Then SaveDueDateValues()
        Return Rules

    End Function

    ''' <summary>
    ''' Only this option's change is handled, which is enough because both radio buttons change
    ''' together. The picker is disabled for send now, and its null flag follows the other option.
    ''' </summary>
    Private Sub optSendNow_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optSendNow.CheckedChanged
        cboSendNow.Enabled = Not optSendNow.Checked

        cboSendNow.IsNullDate = Not optSendWhenSpecified.Checked
    End Sub

    Private Sub UpDownPreviewLines_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles UpDownPreviewLines.ValueChanged
        ' Applies the new line count straight away when the grid exists; otherwise SetPreviewRow
        ' uses the spinner value later.
        If grdEmails.DataGrid IsNot Nothing Then grdEmails.DataGrid.RootTable.PreviewRowLines = UpDownPreviewLines.Value
    End Sub


    ''' <summary>
    ''' A new details form is built for each request and shows the attachment panel even when there
    ''' are no attachments.
    ''' </summary>
    Private Sub grdEmails_CreateDetailsForm(ByVal sender As Object, ByVal e As BrivaBexDetailsFormEventArgs) Handles grdEmails.CreateDetailsForm
        Dim DetailsForm As CCCMessageDetails = CCCObjectFactory.CreateObject(Of CCCMessageDetails)(Me)
        DetailsForm.HideAttachmentPanelIfNoAttachments = False

        'When the form closes, update the total to reflect the new changes
        AddHandler DetailsForm.FormClosed, AddressOf UpdateDisplayToReflectChangedEmailData

        DetailsForm.Initialise(True, True)
        e.DetailsForm = DetailsForm
    End Sub

    Private Sub UpdateDisplayToReflectChangedEmailData(ByVal sender As Object, ByVal e As EventArgs)
        ' Only the selected row is reloaded, so the selection is assumed to still be the row whose
        ' details were edited.
        grdEmails.ReloadSingleRowToShowChangedData(grdEmails.SelectedRow)
    End Sub

#End Region

End Class
