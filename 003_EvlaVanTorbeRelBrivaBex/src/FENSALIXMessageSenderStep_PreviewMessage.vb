' Generates Teams messages through the wizard's message writer, previews them in a grid and
' records when they should be sent. Each arrival loads the send-date options; a forward arrival
' also runs the writer with live progress, asking first when the count is above a threshold. The
' grid is then loaded with the messages matching the writer's PendingID. On leaving, the chosen
' date is written back to the wizard, and a forward move also updates CountOfMessagesSent from the
' grid's table.
Imports EvlaVan.TorbeRel.VallaDor
Imports System.Windows.Forms
Imports EvlaVan.TorbeRel.VallaDor.FENSALIXReportSharedDataObjects
Imports Janus.Windows.EditControls
Imports Janus.Windows.GridEX

Public Class FENSALIXMessageSenderStep_PreviewMessage
    Inherits BrivaBex.FENSALIXBaseWizardStep

#Region " Inherited Properties "

    ''' <summary>
    ''' Overloads hides the base property by name, so the rest of the step reaches the
    ''' message-sender wizard's members without casting each time.
    ''' </summary>
    Public Overloads ReadOnly Property MyWizard() As FENSALIXMessageSender
        Get
            ' This throws InvalidCastException if the wizard is not a FENSALIXMessageSender.
            Return DirectCast(MyBase.MyWizard, FENSALIXMessageSender)
        End Get
    End Property

#End Region

    Public ReadOnly Property MyReportDefinition() As FENSALIXReportDataSet
        Get
            Return Me.MyWizard.ReportDefinition
        End Get
    End Property

#Region " Wizard Navigation "

    Protected Overrides Sub OnWizardStepInitialised(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    ''' <summary>
    ''' Both options are cleared first so exactly one ends up checked. With no SendDate the picker
    ''' still holds the current time but is flagged as a null date, so a later switch to a specified
    ''' date starts from now.
    ''' </summary>
    Private Sub LoadDueDateValues()
        optSendWhenSpecified.Checked = False
        optSendNow.Checked = False

        If MyWizard.SendDate.HasValue Then
            optSendWhenSpecified.Checked = True
            cboSendNow.Value = MyWizard.SendDate.Value
            cboSendNow.IsNullDate = False
        Else
            optSendNow.Checked = True
            cboSendNow.Value = FENSALIXDateTimeLibrary.Now
            cboSendNow.IsNullDate = True
        End If
    End Sub


    ''' <summary>
    ''' A SendDate of Nothing means send now; this runs on a backward move and after a forward move
    ''' validates.
    ''' </summary>
    Private Sub SaveDueDateValues()

        If optSendWhenSpecified.Checked Then
            MyWizard.SendDate = cboSendNow.Value
        Else
            MyWizard.SendDate = Nothing
        End If

    End Sub

    ''' <summary>
    ''' The date options are reloaded on every arrival, but messages are only generated on a forward
    ''' arrival; a backward arrival just reloads the grid.
    ''' </summary>
    Protected Overrides Sub OnWizardArriveAtStep(ByVal sender As Object, ByVal e As WizardArgs)
        LoadDueDateValues()
        If e.Direction = NavigationDirection.Forward Then
            Try
                Me.Cursor = Cursors.WaitCursor
                lblLoadingDataHeading.BackColor = BrivaBexStandardAppearanceLibrary.ControlBackgroundLightColour
                lblLoadingDataHeading.ForeColor = BrivaBexStandardAppearanceLibrary.ControlTextColour
                pnlLoadingData.Visible = True

                With DirectCast(MyWizard.MessageWriter, FENSALIXTeamsMessageWriter)
                    ' Removing before adding keeps a single handler attached when the user arrives
                    ' forward more than once, so progress is not handled twice.
                    RemoveHandler .ProgressChanged, AddressOf Me.ProgressChanged
                    AddHandler .ProgressChanged, AddressOf Me.ProgressChanged
                    .SendMeAnEmailOnError = MyWizard.SendMeAnEmailOnError

                    .InitialiseForProcessing(MyWizard.ReportDefinition, MyWizard.UserViewReport, MyWizard.UserViewDataSource)
                    .LoadDataForProcessing()
                    ' If the user declines, ProcessMessages is skipped, yet the grid below still
                    ' loads whatever rows already exist for the PendingID.
                    If .Data.MessageCount > FENSALIXReportLibrary.MessageCountGenerateWarningThreshold Then
                        If FENSALIXMessagePresentation.ShowAskQuestion("You are about to generate " & .Data.MessageCount & " Teams Messages, this may take some time." & vbCrLf & "Are you sure you want to continue?", "Confirm generate messages", Nothing, Me) Then
                            .ProcessMessages(FENSALIXAuthenticationLibrary.GetCurrentUserName(Nothing))
                        End If
                    Else
                        .ProcessMessages(FENSALIXAuthenticationLibrary.GetCurrentUserName(Nothing))
                    End If
                End With

            Catch ex As Exception
                ' The exception is rethrown unchanged; the Finally block still restores the cursor
                ' and hides the loading panel.
                Throw
            Finally
                Me.Cursor = Cursors.Default
                pnlLoadingData.Visible = False
            End Try
        End If
        LoadMessageGrid()
    End Sub

    Protected Overrides Sub OnWizardValidateStep(ByVal sender As Object, ByVal e As WizardArgs)
        If e.Direction = NavigationDirection.Forward Then
            e.BrokenRules.AppendRules(ValidateStep)
        Else
            SaveDueDateValues()
        End If
    End Sub

    Private Function ValidateStep() As FENSALIXBrokenRulesList
        Dim breakingRules As New FENSALIXBrokenRulesList

        Dim ds As FENSALIX_TeamsMessageDataTable = grdMessage.GetTable(Of FENSALIX_TeamsMessageDataTable)()

        If ds IsNot Nothing Then
            ' The grid's own table and the writer's PendingID go to RemoveErrorMessageRow, and its
            ' result becomes the writer's sent count; with no table the count is left as it was.
            MyWizard.MessageWriter.CountOfMessagesSent = ds.RemoveErrorMessageRow(ds, MyWizard.MessageWriter.PendingID)
        End If

        If breakingRules.IsAllValid Then
            SaveDueDateValues()
        End If
        Return breakingRules
    End Function

    Private Sub ProgressChanged(ByVal sender As Object, ByVal e As System.ComponentModel.ProgressChangedEventArgs)
        ' The bar is repainted and the message loop pumped only on jumps of more than 5 points,
        ' e.g. 10 to 17 (difference 7) repaints but 10 to 14 does not.
        Dim last As Integer = Math.Abs(ProgressBarLoadingData.Value - e.ProgressPercentage)
        ProgressBarLoadingData.Value = e.ProgressPercentage
        If last > 5 Then
            ProgressBarLoadingData.Update()
            System.Windows.Forms.Application.DoEvents()
        End If
    End Sub

#End Region

#Region " Form Functionality "

    Private Sub LoadMessageGrid()
        Dim ds As FENSALIX_TeamsMessageDataTable = FENSALIXObjectFactory.CreateObject(Of FENSALIX_TeamsMessageDataTable)(Me)
        ' The details command is shown only when the first report row allows processed messages to
        ' be modified.
        Me.grdMessage.ViewDetailsCommand.IsVisible = Me.MyReportDefinition.Report(0).CanModifyProcessedMessages.Value
        ds.AllowReloadData = False
        Dim dv As FENSALIXDataViewDataSet = FENSALIXDataViewDataSet.CreateDataView(ds)
        dv.Columns.AddPKColumns()
        dv.Columns.AddAllColumns(False, False)
        dv.Columns.EnsureColumnsAreSelected(True, False, ds.BodyColumn, ds.RecipientAddressColumn)
        Dim c As FENSALIX_DataView_ColumnRow = dv.Columns.EnsureColumnIsSelected(True, False, ds.ErrorMessageColumn)
        c.UseIndicatorIcon = True
        c.ColumnWidth = 30

        c.AutoAdjustFieldWidth = False
        c.Caption = "Info"

        ' A second view selects rows whose ErrorMessage is not blank and serves as the condition
        ' for a White/Red row format.
        Dim lDataError As FENSALIXDataViewDataSet = FENSALIXDataViewDataSet.CreateDataView(ds)
        lDataError.Filters.SetColumnFilter(ds.ErrorMessageColumn, "", FilterOperator.OperatorNotIsBlank)
        dv.Formats.AddRow(Color.White, Color.Red, False, False, False, lDataError, "")
        dv.Columns.EnsureColumnsAreSelected(False, False, ds.CreatedDateColumn)
        dv.SortOrders.SetColumnsSortOrder(SortDirection.Ascending, ds.CreatedDateColumn)
        ' Only the messages of the writer's current PendingID are shown, oldest created first.
        dv.Filters.SetColumnFilter(ds.PendingIDColumn, Me.MyWizard.MessageWriter.PendingID)
        ' The table is filled here from the view, then marked loaded with reloading turned off
        ' before it is bound to the grid.
        ds.TableAdapter.Load(ds, dv)
        ds.HasLoadedData = True
        Me.grdMessage.InitialRowLoadLimit = 0
        grdMessage.SetDataSource(ds, dv, True)
        grdMessage.WaitForDataToLoad()
    End Sub

    Private Sub grdMessage_FormattingRow(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.RowLoadEventArgs) Handles grdMessage.FormattingRow
        ' Body holds HTML; only the displayed cell text is converted to plain text, the row's Body
        ' is left unchanged.
        Dim dr As FENSALIX_TeamsMessageRow = TryCast(FENSALIXJanusGridExLibrary.FindDataRowForGridRow(e.Row), FENSALIX_TeamsMessageRow)
        If dr IsNot Nothing Then
            Dim lColumn As String = dr.Table.BodyColumn.ColumnName
            e.Row.Cells(lColumn).Text = FENSALIXDocumentLibrary.ConvertHTMLToPlainText(dr.Body)
        End If
    End Sub

    Private Sub optSendNow_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optSendNow.CheckedChanged
        ' Only optSendNow's change is handled; since the two options switch together, this one
        ' handler keeps the picker's enabled state and null flag in step with both.
        Me.cboSendNow.Enabled = Not optSendNow.Checked
        cboSendNow.IsNullDate = Not optSendWhenSpecified.Checked
    End Sub

    Private Sub grdMessage_CreateDetailsForm(ByVal sender As Object, ByVal e As BrivaBexDetailsFormEventArgs) Handles grdMessage.CreateDetailsForm
        ' A details form is supplied only for existing rows, so new records get none.
        If Not e.IsNewRecord Then
            Dim f As FENSALIXTeamsMessageDetail = FENSALIXObjectFactory.CreateObject(Of FENSALIXTeamsMessageDetail)(Me)
            f.Initialise(True)
            e.DetailsForm = f
        End If
    End Sub

#End Region

End Class
