' Previews the SMS messages produced for the wizard's current batch and gathers the send date and
' delivery-report choice before sending. Arriving going forward initialises the SMS message writer
' and processes its messages, asking for confirmation above a count threshold, and then every
' arrival reloads the grid with the rows for the writer's PendingID. The date and delivery-report
' controls are filled from the wizard on arrival and written back on leaving: always when going
' backward, and going forward only when validation finds no strict errors. Forward validation also
' records the writer's sent count and raises a rule when some messages need more than one SMS.
Imports EvlaVan.TorbeRel.VallaDor
Imports Janus.Windows.GridEX

Partial Public Class CCCMessageSenderStep_PreviewSMS
    Inherits CCCBaseWizardStep

#Region " PROPERTIES "

    ''' <summary>
    ''' Narrows the base wizard to CCCMessageSender; DirectCast throws if this step is hosted by
    ''' another kind of wizard.
    ''' </summary>
    Public Overloads ReadOnly Property MyWizard() As CCCMessageSender
        Get
            Return DirectCast(MyBase.MyWizard, CCCMessageSender)
        End Get
    End Property

    Public ReadOnly Property MyReportDefinition() As CCCReportDataSet
        Get
            Return Me.MyWizard.ReportDefinition
        End Get
    End Property

#End Region

    ''' <summary>
    ''' Both options are cleared first so the branch below leaves exactly one checked: a stored
    ''' SendDate selects the specified option with that date, and Nothing selects send-now and shows
    ''' the current time as a null date.
    ''' </summary>
    Private Sub LoadDueDateValues()
        Me.optSendWhenSpecified.Checked = False
        Me.optSendNow.Checked = False

        'Due Date
        Me.chkDeliveryReportRequired.Checked = Me.MyWizard.SMSDeliveryReportRequired
        If Me.MyWizard.SendDate IsNot Nothing Then
            Me.optSendWhenSpecified.Checked = True
            Me.cboSendNow.Value = CType(Me.MyWizard.SendDate, Date)
            Me.cboSendNow.IsNullDate = False
        Else
            Me.optSendNow.Checked = True
            Me.cboSendNow.Value = CCCDateTimeLibrary.Now
            Me.cboSendNow.IsNullDate = True
        End If

    End Sub

    ''' <summary>
    ''' Reverses LoadDueDateValues. The delivery-report flag is written to both the wizard and the
    ''' SMS writer so that later processing sees the user's choice.
    ''' </summary>
    Private Sub SaveDueDateValues()
        If Me.optSendWhenSpecified.Checked Then
            Me.MyWizard.SendDate = CDate(Me.cboSendNow.Value)
        Else
            Me.MyWizard.SendDate = Nothing
        End If

        Me.MyWizard.SMSDeliveryReportRequired = Me.chkDeliveryReportRequired.Checked
        CType(Me.MyWizard.MessageWriter, CCCSMSMessageWriter).DeliveryReportRequired = Me.chkDeliveryReportRequired.Checked
    End Sub

    ''' <summary>
    ''' Skipped while the grid has no DataGrid yet; otherwise each row shows its Message text
    ''' beneath it, using the number of lines in the spinner.
    ''' </summary>
    Private Sub SetPreviewRow()
        If Me.grdSMS.DataGrid IsNot Nothing Then
            With Me.grdSMS.DataGrid.RootTable
                .PreviewRow = True
                .PreviewRowLines = Me.UpDownPreviewLines.Value
                .PreviewRowMember = "Message"
            End With
        End If
    End Sub

    Private Sub LoadSMSGrid()
        Dim tblSMS As CCC_SMSDataTable = CCCObjectFactory.CreateObject(Of CCC_SMSDataTable)(Me)

        ' The details command is offered only when the first report row allows processed messages
        ' to be modified.
        Me.grdSMS.ViewDetailsCommand.IsVisible = Me.MyReportDefinition.Report(0).CanModifyProcessedMessages.Value

        'Don't reload data in Sorting, Grouping and Filtering changes
        tblSMS.AllowReloadData = False

        'Create a dataview to retrieve the information required to populate the grid
        Dim v As CCCDataViewDataSet = CCCDataViewDataSet.CreateDataView(tblSMS)

        'Add PK columns
        v.Columns.AddPKColumns()

        'Add All non-PK Columns
        v.Columns.AddAllColumns(False, False)

        'Add Important Fields/Columns
        v.Columns.EnsureColumnsAreSelected(True, False, tblSMS.MessageColumn, tblSMS.MobileNoColumn, tblSMS.SMSCountColumn)

        'If we have a reason why it wasnt sent, show it
        With v.Columns.EnsureColumnIsSelected(True, False, tblSMS.ErrorMessageColumn)
            .UseIndicatorIcon = True
            .ColumnWidth = 30
            .AutoAdjustFieldWidth = False
            .Caption = "Info"
        End With

        'Shade rows where theres an issue
        Dim SetErrorHighlightOnVendorData As CCCDataViewDataSet = CCCDataViewDataSet.CreateDataView(tblSMS)
        ' Rows with a non-empty ErrorMessage match this view, and the format rule below colours
        ' them with White and Red.
        SetErrorHighlightOnVendorData.Filters.SetColumnFilter(tblSMS.ErrorMessageColumn, "", FilterOperator.OperatorNotEquals)
        v.Formats.AddRow(Color.White, Color.Red, False, False, False, SetErrorHighlightOnVendorData, "")

        'Load the SMS Data
        v.Columns.EnsureColumnsAreSelected(False, False, tblSMS.CreatedDateColumn)
        v.SortOrders.SetColumnsSortOrder(SortDirection.Ascending, tblSMS.CreatedDateColumn)
        ' Only rows for the writer's current PendingID are loaded, oldest created first.
        v.Filters.SetColumnFilter(tblSMS.PendingIDColumn, Me.MyWizard.MessageWriter.PendingID)
        tblSMS.TableAdapter.Load(tblSMS, v)
        tblSMS.HasLoadedData = True

        'Set up the data  grid
        Me.grdSMS.InitialRowLoadLimit = 0
        ' Waiting here means the grid's table is filled before ValidateStep counts its rows.
        Me.grdSMS.SetDataSource(tblSMS, v, True)
        Me.grdSMS.WaitForDataToLoad()

    End Sub

    Private Function ValidateStep() As CCCBrokenRulesList
        'Here is a good chance to trash the grid with all the invalid data
        Dim bList As New CCCBrokenRulesList
        ' Works on the table behind the grid, so any rows changed through the details form are
        ' included.
        Dim tblSMS As CCC_SMSDataTable = Me.grdSMS.GetTable(Of CCC_SMSDataTable)()

        'Save the invalid data to the database so it can be seen later
        Me.MyWizard.MessageWriter.CountOfMessagesSent = tblSMS.RemoveErrorMessageRow(tblSMS, Me.MyWizard.MessageWriter.PendingID)

        'Ok, now just look at the data grid and validate its contents
        Dim intMessageCount As Integer = 0
        Dim intActualSMSCount As Integer = 0
        With CType(Me.grdSMS.DataTable, CCC_SMSDataTable)
            'Get messages count
            intMessageCount = .Count

            'Get actual messages count
            For Each r As CCC_SMSRow In .Rows
                ' Sums the SMS parts per message; for example, three messages with counts 1, 2 and
                ' 1 give 4, which exceeds the message count of 3 and raises the long-message rule.
                intActualSMSCount += r.SMSCount.Value
            Next
        End With

        'Any long message check
        If intActualSMSCount > intMessageCount Then
            ' Users holding AllowSendingLongSMSMessages get a warning they can pass; everyone else
            ' gets a strict error with an explanatory suffix.
            Dim ShowWarningInsteadOfError As Boolean = CCCPermissionsLibrary.DoesUserHavePermission(CCCAuthenticationLibrary.GetCurrentUserName(Nothing), "AllowSendingLongSMSMessages", "Allow", "Action", True)
            Dim strErrorLevel As EnforcementLevel
            Dim strLongSMSErrorAdditional As String = ""
            If ShowWarningInsteadOfError Then
                strErrorLevel = EnforcementLevel.WarningEnforcement
            Else
                strErrorLevel = EnforcementLevel.StrictEnforcement
                strLongSMSErrorAdditional = ". You can not proceed without removing these messages as you do not have the permission, AllowSendingLongSMSMessages"
            End If
            bList.Add(String.Format("The {0} message(s) you are sending will require {1} actual SMS message(s) to be sent as at least one message is too long to be sent as a single SMS message{2}", intMessageCount, intActualSMSCount, strLongSMSErrorAdditional), strErrorLevel)
        End If

        'Put into the SMS properties
        If bList.IsAllValidAllowWarnings Then
            ' The date and delivery settings are stored only when there are no strict errors, so a
            ' blocked step leaves the wizard's values unchanged.
            SaveDueDateValues()
        End If

        Return bList
    End Function

    Protected Overrides Sub OnWizardArriveAtStep(ByVal sender As Object, ByVal e As WizardArgs)
        Me.LoadDueDateValues()

        ' Messages are regenerated only when arriving going forward; coming back from a later step
        ' just reloads the grid. If the user declines the confirmation, processing is skipped but
        ' the grid still loads.
        If e.Direction = NavigationDirection.Forward Then
            'Process the SMS
            With CType(Me.MyWizard.MessageWriter, CCCSMSMessageWriter)
                .SendMeAnEmailOnError = Me.MyWizard.SendMeAnEmailOnError
                .InitialiseForProcessing(Me.MyWizard.ReportDefinition, Me.MyWizard.UserViewReport, Me.MyWizard.UserViewDataSource, Me.MyWizard.SMSDeliveryReportRequired)
                .LoadDataForProcessing()
                If .Data.MessageCount > CCCReportLibrary.MessageCountGenerateWarningThreshold Then
                    If CCCMessagePresentation.ShowAskQuestion("You are about to generate " & .Data.MessageCount & " SMS TextMessages, this may take some time." & vbNewLine & "Are you sure you want to continue?", "Confirm generate messages", Nothing, Me) Then
                        .ProcessMessages(CCCAuthenticationLibrary.GetCurrentUserName(Nothing))
                    End If
                Else
                    .ProcessMessages(CCCAuthenticationLibrary.GetCurrentUserName(Nothing))
                End If
            End With
        End If

        'Load up the grid
        Me.LoadSMSGrid()
        Me.SetPreviewRow()
    End Sub

    ''' <summary>
    ''' Going backward skips validation and saves the choices so they survive when the user returns.
    ''' </summary>
    Protected Overrides Sub OnWizardValidateStep(ByVal sender As Object, ByVal e As WizardArgs)
        If e.Direction = NavigationDirection.Forward Then
            e.BrokenRules.AppendRules(Me.ValidateStep())
        Else
            'Store the results
            Me.SaveDueDateValues()
        End If
    End Sub

    ''' <summary>
    ''' Only optSendNow's change is handled; the date picker is enabled when send-now is off, and
    ''' its null state follows the specified option.
    ''' </summary>
    Private Sub optSendNow_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles optSendNow.CheckedChanged
        Me.cboSendNow.Enabled = Not Me.optSendNow.Checked
        Me.cboSendNow.IsNullDate = Not Me.optSendWhenSpecified.Checked
    End Sub

    Private Sub UpDownPreviewLines_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles UpDownPreviewLines.ValueChanged
        If Me.grdSMS.DataGrid IsNot Nothing Then
            Me.grdSMS.DataGrid.RootTable.PreviewRowLines = UpDownPreviewLines.Value
        End If
    End Sub

    ''' <summary>
    ''' Supplies the details form for the grid, whose command is visible only when the report allows
    ''' modifying processed messages; closing the form refreshes the edited row.
    ''' </summary>
    Private Sub grdEmails_CreateDetailsForm(ByVal sender As Object, ByVal e As BrivaBexDetailsFormEventArgs) Handles grdSMS.CreateDetailsForm
        Dim frmDetails As CCCSMSDetails = CCCObjectFactory.CreateObject(Of CCCSMSDetails)(Me)
        AddHandler frmDetails.FormClosed, AddressOf Me.UpdateDisplayToReflectChangedSMSData
        frmDetails.Initialise(True, True)
        e.DetailsForm = frmDetails
    End Sub

    Private Sub UpdateDisplayToReflectChangedSMSData(ByVal sender As Object, ByVal e As EventArgs)
        ' Reloads only the currently selected row, which is taken to be the one just edited.
        Me.grdSMS.ReloadSingleRowToShowChangedData(Me.grdSMS.SelectedRow)
    End Sub
End Class
