' Lists the current user's notifications in a grid and lets the user switch between unread-only
' and all, and mark selected or all notifications as read. LoadGrid sets up the grid view once,
' covering columns, newest-first sort, the user filter and highlighting of unread rows, then
' applies the read/unread filter on every call. Each change reloads the grid, and closing the form
' asks the main form to refresh its notification count. A shared method creates popup forms and
' stacks each new one below any popup already open, anchored to the main form's top right.
Imports EvlaVan.TorbeRel.VallaDor

Public Class FENSALIXNotifications
    Inherits CCCbaseForm

    ''' <summary>
    ''' The form opens showing unread notifications only, matching the initial radio state that
    ''' rdoAll toggles.
    ''' </summary>
    Protected Overrides Sub OnLoadSafe(ByVal e As System.EventArgs)
        MyBase.OnLoadSafe(e)
        LoadGrid(False)

        Dim CCCbaseMainFormInstance As CCCbaseMainForm = TryCast(BrivaBexLibrary.MainForm(), CCCbaseMainForm)
        If (CCCbaseMainFormInstance IsNot Nothing) Then
            CCCbaseMainFormInstance.EnsureNotificationsIsSetup()
        End If
    End Sub

    ''' <summary>
    ''' Refreshing the count after closing lets notifications marked as read here show up in the
    ''' main form.
    ''' </summary>
    Protected Overrides Sub OnFormClosed(ByVal e As System.Windows.Forms.FormClosedEventArgs)
        MyBase.OnFormClosed(e)

        Dim CCCbaseMainFormInstance As CCCbaseMainForm = TryCast(BrivaBexLibrary.MainForm(), CCCbaseMainForm)
        If (CCCbaseMainFormInstance IsNot Nothing) Then
            CCCbaseMainFormInstance.UpdateCountOfNotificationsForMe(True)
        End If
    End Sub

    ''' <summary>
    ''' The setup block runs only when the grid reports it needs initialising, so repeated calls
    ''' from the radio button change only the HasBeenRead filter.
    ''' </summary>
    Public Overridable Sub LoadGrid(ForAll As Boolean)
        Dim SystemUserID As System.Guid = FENSALIX_SystemUserDataTable.CurrentSystemUserID 'the User whose notifications we are after

        Dim Table As FENSALIX_NotificationDataTable = grd.GetTable(Of FENSALIX_NotificationDataTable)()
        Dim View As FENSALIXDataViewDataSet = grd.GetView(Table)

        If (grd.GetNeedsToBeInitialised()) Then
            View.Columns.EnsureColumnIsSelected(True, False, Table.NotificationColumn).IsMultiLine = True

            With View.Columns.EnsureColumnIsSelected(True, False, Table.NotificationIsForColumn)
                .ColumnWidth = 135
                .AutoAdjustFieldWidth = False
            End With

            With View.Columns.EnsureColumnIsSelected(True, False, Table.CreatedDateColumn)
                .ColumnWidth = .ColumnWidth + 8
            End With

            View.Columns.EnsureColumnIsSelected(False, False, Table.HasBeenReadColumn)
            View.Columns.AddDBColumns()

            View.SortOrders.SetColumnsSortOrder(SortDirection.Descending, Table.CreatedDateColumn)

            View.LocalValues.Add("SystemUserID", SystemUserID) 'so we can filter by it here and also during the New record wizard

            'filters 
            View.Filters.StartBracketBlock()
            ' Bracketed together so the grid keeps rows belonging to this user or rows with a
            ' blank SystemUserID.
            View.Filters.AddRow(LogicAndOr.And, Table.SystemUserIDColumn, FilterOperator.OperatorEquals, SystemUserID, False)
            View.Filters.AddRow(LogicAndOr.Or, Table.SystemUserIDColumn, FilterOperator.OperatorIsBlank, Nothing, False)
            View.Filters.EndBracketBlock()

            Dim UnreadView As FENSALIXDataViewDataSet = FENSALIXDataViewDataSet.CreateDataView(Table)
            UnreadView.Filters.SetColumnFilter(Table.HasBeenReadColumn, False)
            ' UnreadView matches only rows with HasBeenRead False, so this format row colours just
            ' the unread notifications.
            View.Formats.AddRow(Color.Empty, Color.FromArgb(255, 38, 109, 174), True, False, False, UnreadView, String.Empty)
        End If

        ' This sits outside the setup block, so each call replaces the previous HasBeenRead
        ' filter.
        If ForAll = False Then
            View.Filters.SetColumnFilter(Table.HasBeenReadColumn, False)
        Else
            View.Filters.RemoveColumnFilter(Table.HasBeenReadColumn)
        End If

        grd.SetDataSource(Table, View)
    End Sub

    Private Sub rdoAll_CheckedChanged(sender As Object, e As EventArgs) Handles rdoAll.CheckedChanged
        LoadGrid(rdoAll.Checked)
    End Sub

    Protected Overrides Sub OnChildFormClosed(ByVal sender As Object, ByVal e As FENSALIXFormClosedEventArgs)
        MyBase.OnChildFormClosed(sender, e)
        ' Reloads after a child form closes so any edits made there appear in the list.
        grd.ReloadListToShowChangedData()
    End Sub

    Public Shared Sub ShowNotificationMessageOpenForm(ByVal objmessage As Object)
        If (FENSALIXFeatures.IsNotificationPopupsEnabled) Then
            'prepare the message.
            Dim message As FENSALIX_NotificationRow = FENSALIX_NotificationDataTable.GetNotificationRow(objmessage)

            'find the next notification message position.
            Dim top As Integer = 0
            ' Finds the lowest bottom edge among open popups. For example, popups at Top 100 and
            ' Top 200, each Height 80, give top = 280.
            For Each frm As Object In Application.OpenForms
                Dim form As FENSALIXNotificationPopupForm = TryCast(frm, FENSALIXNotificationPopupForm)
                If (form IsNot Nothing) Then
                    Dim apex As Integer = form.Top + form.Height
                    If (apex > top) Then
                        top = apex
                    End If
                End If
            Next

            'create the form
            Dim oForm As FENSALIXNotificationPopupForm = FENSALIXObjectFactory.CreateObject(Of FENSALIXNotificationPopupForm)()
            oForm.Initialise(message)

            'position the notification message form.
            FENSALIXFormLibrary.MoveFormWithinOwner(oForm, BrivaBexLibrary.MainForm(), AnchorStyles.Top Or AnchorStyles.Right, False)
            ' Places the popup 35 pixels below its anchored top-right position.
            oForm.Top += 35

            'allow some space between messages.
            If top > oForm.Top Then
                ' The popup moves below the others only if it still fits inside the main form. For
                ' example, top 280 and Height 80 give bottom 360, which a main form with Top 0 and
                ' Height 700 can hold. Otherwise the popup stays at its anchored position.
                Dim bottom As Integer = top + oForm.Height
                If BrivaBexLibrary.MainForm().Top + BrivaBexLibrary.MainForm().Height >= bottom Then
                    oForm.Top = top
                End If
            End If

            'display the form
            oForm.Show(BrivaBexLibrary.MainForm())
        End If
    End Sub

    Private Sub btnMarkAsRead_Click(sender As Object, e As EventArgs) Handles btnMarkAsRead.Click
        'put together a list of notification IDs that are to be marked as read
        Dim NotificationIDList As List(Of Guid) = New List(Of Guid)
        For Each drv As FENSALIX_NotificationRow In grd.SelectedRows()
            NotificationIDList.Add(drv.NotificationID.GetValueOrDefault())
        Next

        'mark the notifications with the ids in the list as read
        Dim Table As FENSALIX_NotificationDataTable = FENSALIXObjectFactory.CreateObject(Of FENSALIX_NotificationDataTable)()
        ' Reloading afterwards means that, in unread-only mode, the rows just marked drop out of
        ' the list.
        Table.MarkNotificationsAsRead(NotificationIDList)
        grd.ReloadListToShowChangedData()
    End Sub

    Private Sub btnMarkAllAsRead_Click(sender As Object, e As EventArgs) Handles btnMarkAllAsRead.Click
        Dim Table As FENSALIX_NotificationDataTable = FENSALIXObjectFactory.CreateObject(Of FENSALIX_NotificationDataTable)()
        Table.MarkAllMyNotificationsAsRead()
        ' Reloads so the grid reflects the rows changed in the data table.
        grd.ReloadListToShowChangedData()
    End Sub
End Class
