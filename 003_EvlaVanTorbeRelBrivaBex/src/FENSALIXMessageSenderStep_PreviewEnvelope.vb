' Generates envelope messages for the current report definition and shows the results in a history
' grid. Moving forward into the step makes the wizard's message writer initialise, load data and
' process messages, asking for confirmation above a count threshold. Every arrival then reloads
' the grid filtered to the writer's PendingID. Moving forward out of the step prunes envelope rows
' carrying errors and records the count as messages sent.
Imports EvlaVan.TorbeRel.VallaDor

Public Class FENSALIXMessageSenderStep_PreviewEnvelope
    Inherits FENSALIXBaseWizardStep

#Region " Private properties "

    ' Reference to the Generic Wizard
    Public Shadows ReadOnly Property MyWizard() As FENSALIXMessageSender
        Get
            Return DirectCast(MyBase.MyWizard, FENSALIXMessageSender)
        End Get
    End Property

    ' Reference to the report definition dataset
    Public ReadOnly Property MyReportDefinition() As FENSALIXReportDataSet
        Get
            Return MyWizard.ReportDefinition
        End Get
    End Property

    ''' <summary>
    ''' Set by LoadEnvelopes and read by ValidateStep; it stays Nothing until the step has first
    ''' been shown.
    ''' </summary>
    Private EnvelopeTable As FENSALIX_EnvelopeDataTable

#End Region

#Region " Wizard Event handlers "

    ''' <summary>
    ''' This method gets called when the step arrives in the wizard UI.
    ''' </summary>
    Protected Overrides Sub OnWizardArriveAtStep(ByVal sender As Object, ByVal e As WizardArgs)
        ' Messages are generated only on forward arrival; coming back from a later step just
        ' reloads the grid.
        If e.Direction = NavigationDirection.Forward Then
            ' A MessageWriter of any other type throws InvalidCastException here.
            With DirectCast(Me.MyWizard.MessageWriter, FENSALIXEnvelopeMessageWriter)
                .SendMeAnEmailOnError = Me.MyWizard.SendMeAnEmailOnError
                .InitialiseForProcessing(Me.MyWizard.ReportDefinition, Me.MyWizard.UserViewReport, Me.MyWizard.UserViewDataSource)
                .LoadDataForProcessing()
                ' Above the threshold the user must confirm. If they decline, nothing is
                ' processed, but the grid is still loaded below and shows rows already matching
                ' the PendingID.
                If .Data.MessageCount > FENSALIXReportLibrary.MessageCountGenerateWarningThreshold Then
                    If FENSALIXMessagePresentation.ShowAskQuestion("You are about to generate " & CStr(.Data.MessageCount) & " Envelope Messages, this may take some time." & vbCrLf & "Are you sure you want to continue?", "Confirm generate messages", Nothing, Me) Then
                        .ProcessMessages(FENSALIXAuthenticationLibrary.GetCurrentUserName(Nothing))
                    End If
                Else
                    .ProcessMessages(FENSALIXAuthenticationLibrary.GetCurrentUserName(Nothing))
                End If
            End With
        End If

        LoadEnvelopes()
    End Sub

    Protected Overrides Sub OnWizardValidateStep(ByVal sender As Object, ByVal e As WizardArgs)
        If e.Direction = NavigationDirection.Forward Then
            e.BrokenRules.AppendRules(ValidateStep)
        End If
    End Sub

    ' Remove envelope rows that have error messages
    Private Function ValidateStep() As FENSALIXBrokenRulesList
        ' Nothing is ever added to this list, so the step never blocks navigation; its work is the
        ' side effect of pruning error rows.
        Dim bRetVal As New FENSALIXBrokenRulesList

        If EnvelopeTable IsNot Nothing Then
            ' The value returned by RemoveErrorMessageRow becomes the writer's
            ' CountOfMessagesSent.
            Me.MyWizard.MessageWriter.CountOfMessagesSent = EnvelopeTable.RemoveErrorMessageRow(EnvelopeTable, Me.MyWizard.MessageWriter.PendingID)
        End If

        Return bRetVal
    End Function

#End Region

#Region " Grid setup and events "

    ' Setup the envelopes grid
    Protected Overridable Sub LoadEnvelopes()
        Dim view As FENSALIXDataViewDataSet

        ' Envelopes grid
        EnvelopeTable = Me.grdEnvelopesHistory.GetTable(Of FENSALIX_EnvelopeDataTable)
        view = Me.grdEnvelopesHistory.GetView(EnvelopeTable)
        ' Filtering on PendingID limits the grid to envelopes from the writer's current batch.
        view.Filters.SetColumnFilter(EnvelopeTable.PendingIDColumn, Me.MyWizard.MessageWriter.PendingID)
        ' Column choices, error shading and sort order are applied only on first initialisation;
        ' later arrivals only rebind the data and the PendingID filter.
        If Not Me.grdEnvelopesHistory.GetHasBeenInitialised Then
            view.Columns.EnsureColumnsAreSelected(True, False, EnvelopeTable.ReportNameColumn, EnvelopeTable.RowDescriptionColumn, EnvelopeTable.RecipientsColumn)
            view.Columns.EnsureColumnIsSelected(False, False, EnvelopeTable.ReportIDColumn)
            Dim MyColumn As FENSALIX_DataView_ColumnRow
            ' The ErrorMessage text is replaced by a fixed 30-wide indicator icon captioned Info.
            MyColumn = view.Columns.EnsureColumnIsSelected(True, False, EnvelopeTable.ErrorMessageColumn)
            MyColumn.UseIndicatorIcon = True
            MyColumn.ColumnWidth = 30
            MyColumn.AutoAdjustFieldWidth = False
            MyColumn.Caption = "Info"
            ' Shade rows that have errors
            Dim RowFilterView As FENSALIXDataViewDataSet
            ' A second view over the same table acts as the row condition, so rows whose
            ' ErrorMessage is not equal to "" get the white and red format.
            RowFilterView = FENSALIXDataViewDataSet.CreateDataView(EnvelopeTable)
            RowFilterView.Filters.SetColumnFilter(EnvelopeTable.ErrorMessageColumn, "", FilterOperator.OperatorNotEquals)
            view.Formats.AddRow(Color.White, Color.Red, False, False, False, RowFilterView, "")
            view.SortOrders.SetColumnsSortOrder(SortDirection.Ascending, EnvelopeTable.CreatedDateColumn, EnvelopeTable.RowDescriptionColumn)
        End If
        Me.grdEnvelopesHistory.SetDataSource(EnvelopeTable, view)
    End Sub

    Private Sub grdEnvelopesHistory_CreateDetailsForm(ByVal sender As Object, ByVal e As BrivaBexDetailsFormEventArgs) Handles grdEnvelopesHistory.CreateDetailsForm
        Dim f As FENSALIXEnvelopeDetails

        ' Details open only for existing envelopes; for a new record no form is assigned.
        If Not e.IsNewRecord Then
            f = FENSALIXObjectFactory.CreateObject(Of FENSALIXEnvelopeDetails)(Me)
            f.Initialise(Me.MyWizard.ReportDefinition)
            e.DetailsForm = f
        End If
    End Sub

#End Region

End Class
