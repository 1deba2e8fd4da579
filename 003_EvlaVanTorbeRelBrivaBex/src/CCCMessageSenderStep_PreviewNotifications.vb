#Region " Imports "
Imports EvlaVan.TorbeRel.VallaDor
#End Region

Partial Public Class CCCMessageSenderStep_PreviewNotifications
    Inherits CCCBaseWizardStep

    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

#Region " Properties "
    Public ReadOnly Property MyWizard() As CCCMessageSender
        Get
            Return CType(MyBase.MyWizard, CCCMessageSender)
        End Get
    End Property
    Public ReadOnly Property MyReportDefinition() As CCCReportDataSet
        Get
            Return Me.MyWizard.ReportDefinition
        End Get
    End Property
#End Region

#Region " Load / Save "
    Private Sub LoadDueDateValues()
    End Sub
    Private Sub SaveDueDateValues()

    End Sub

    Private Sub SetPreviewRow()
        Dim grid As Janus.Windows.GridEX.GridEX = Me.grdNotifications.DataGrid
        Dim table As Janus.Windows.GridEX.GridEXTable
        If grid IsNot Nothing Then
            table = grid.RootTable
            table.PreviewRow = True
            ' The designer limits this value to 3 through 10.
            table.PreviewRowLines = Me.UpDownPreviewLines.Value
            table.PreviewRowMember = "Message"
        End If
    End Sub
    Private Sub LoadGrid()
        Dim notifications As CCC_NotificationDataTable
        Dim view As CCCDataViewDataSet

        ' TryCast gives Nothing for any other table type, and then the grid is left unchanged.
        notifications = TryCast(Me.MyWizard.MessageWriter.MessageWriterMessages.Messages, CCC_NotificationDataTable)
        If notifications IsNot Nothing Then

            Me.grdNotifications.ViewDetailsCommand.IsVisible = Me.MyReportDefinition.Report(0).CanModifyProcessedMessages.Value

            notifications.HasLoadedData = True

            'get the view
            view = Me.grdNotifications.GetView(notifications)
            ' Columns and sort order are set up only once. Later arrivals reuse the existing view,
            ' so the user's layout is kept.
            If Me.grdNotifications.GetNeedsToBeInitialised() Then
                'set the columns we want available
                view.Columns.AddPKColumns()
                view.Columns.AddAllColumns(False, False)
                view.Columns.EnsureColumnsAreSelected(True, False,
                        notifications.NotificationColumn)
                view.Columns.EnsureColumnsAreSelected(False, False,
                        notifications.CreatedDateColumn)

                'set the sort order
                view.SortOrders.SetColumnsSortOrder(SortDirection.Descending, notifications.CreatedDateColumn)
            End If

            'load the grid
            Me.grdNotifications.SetDataSource(notifications, view)

        End If
    End Sub

    Private Function ValidateStep() As CCCBrokenRulesList
        Dim brokenRules As New CCCBrokenRulesList

        'check that we have at least one message to send
        If Me.grdNotifications.RecordCount = 0 Then
            brokenRules.Add("At least one Notification message should be available to send", EnforcementLevel.WarningEnforcement)
        End If

        ' Warnings still count as valid here.
        If brokenRules.IsAllValidAllowWarnings = True Then
            'save the DueDate values if validated ok
            Me.SaveDueDateValues()
        End If

        Return brokenRules
    End Function
#End Region

#Region " Base Events "
    ''' <summary>
    ''' Messages are generated only when arriving forwards. Coming back from a later step just
    ''' reloads the existing messages.
    ''' </summary>
    Protected Overrides Sub OnWizardArriveAtStep(ByVal sender As Object, ByVal e As WizardArgs)
        'set up the controls on the screen
        Me.LoadDueDateValues()

        'If we have a new message writer, process the messages
        If e.Direction = NavigationDirection.Forward Then
            With CType(Me.MyWizard.MessageWriter, CCCNotificationMessageWriter)
                'initialise and load the message writer properly
                .SendMeAnEmailOnError = Me.MyWizard.SendMeAnEmailOnError
                .InitialiseForProcessing(Me.MyWizard.ReportDefinition, Me.MyWizard.UserViewReport, Me.MyWizard.UserViewDataSource)
                'generate all the messages
                .LoadDataForProcessing()

                'Confirm whether messages should be generated if the number of messages exceeds the warning threshold
                If .Data.MessageCount > CCCReportLibrary.MessageCountGenerateWarningThreshold Then
                    ' Asks only when the count is strictly above the threshold. If the user
                    ' declines, nothing is processed but the grid still loads whatever messages
                    ' already exist.
                    If CCCMessagePresentation.ShowAskQuestion(
                        "You are about to generate " & CStr(.Data.MessageCount) & " Notification Messages, this may take some time." & vbNewLine &
                        "Are you sure you want to continue?",
                        "Confirm generate messages", Nothing, Me) Then
                        .ProcessMessages(CCCAuthenticationLibrary.GetCurrentUserName(Nothing))
                    Else
                        'do not process messages, if the user decides not to proceed
                    End If
                Else
                    CType(Me.MyWizard.MessageWriter, CCCNotificationMessageWriter).ProcessMessages(CCCAuthenticationLibrary.GetCurrentUserName(Nothing))
                End If
            End With

        End If

        ' SetPreviewRow reads RootTable, so it runs after LoadGrid has bound the data.
        Me.LoadGrid()

        'Set Preview row and modify maximum lines displayed
        Me.SetPreviewRow()

    End Sub

    Protected Overrides Sub OnWizardValidateStep(ByVal sender As Object, ByVal e As WizardArgs)

        If e.Direction = NavigationDirection.Forward Then
            e.BrokenRules.AppendRules(Me.ValidateStep())
            ' The count comes from the rows left in the grid, so removed messages are not counted,
            ' and it is recorded even when the rules above are broken.
            Me.MyWizard.MessageWriter.CountOfMessagesSent = Me.grdNotifications.RecordCount
        Else
            'save in the background without any user interaction required
            Me.SaveDueDateValues()
        End If
    End Sub

    ''' <summary>
    ''' Keeps the preview height in step with the control. The grid may not exist yet, in which case
    ''' SetPreviewRow applies the value later.
    ''' </summary>
    Private Sub UpDownPreviewLines_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles UpDownPreviewLines.ValueChanged
        Dim grid As Janus.Windows.GridEX.GridEX = Me.grdNotifications.DataGrid
        If grid IsNot Nothing Then
            grid.RootTable.PreviewRowLines = Me.UpDownPreviewLines.Value
        End If
    End Sub
#End Region

End Class
