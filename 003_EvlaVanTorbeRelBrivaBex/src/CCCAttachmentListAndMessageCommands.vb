' Provides commands for the attachment panel, for user lists and for filtering a grid by sent
' messages. Each command's constructor calls SetProperties with its caption, tooltip, image and
' shortcut. The GetIsEnabled and GetIsVisible overrides narrow the base result, and ExecuteCore or
' ExecuteListCommand does the work. The attachment commands act on the single selected attachment
' in AttachmentPanel, while the list and message commands read the current application context and
' its grid filter. CCCShowNotSentMessagesCommand reuses the inherited ExecuteCore and only changes
' OperatorToUse, so its filters and messages come out negated.
Imports EvlaVan.TorbeRel.VallaDor

Public Class CCCOpenAttachmentCommand
    Inherits CCCbaseAttachmentCommand


#Region "Construction and Finalisation"

    Sub New()
        MyBase.New()

        ' Confidentiality checks in ExecuteCore run by default and are skipped only when a caller
        ' sets this to True.
        IgnorePermissionsWhenOpening = False

        SetProperties("Open...", "Open the selected attachment", BrivaBexResourcesLibrary.OpenFile, New Keys() {Keys.Control Or Keys.Alt Or Keys.O})
    End Sub

#End Region

#Region "Overridden Methods"

    Public Overrides Function GetIsEnabled() As Boolean
        Dim IsEnabled As Boolean = MyBase.GetIsEnabled()
        If IsVisible Then
            ' And and AndAlso share one precedence level and are evaluated left to right, so a
            ' Nothing panel makes the left side False and IsSingleAttachmentSelected is never
            ' read.
            IsEnabled = IsEnabled And AttachmentPanel IsNot Nothing AndAlso AttachmentPanel.IsSingleAttachmentSelected
        Else
            IsEnabled = False
        End If

        Return IsEnabled
    End Function

    Public Overrides Function GetIsVisible() As Boolean
        Return MyBase.GetIsVisible()
    End Function

    Protected Overrides Sub ExecuteCore(ctl As Control)

        ' A Nothing result, meaning no attachment is selected, leads to the "Please select a file"
        ' message instead of an open.
        Dim attachmentRecord As CCC_RecordAttachmentRow = AttachmentPanel.FindSelectedAttachmentRecord(-1)

        If attachmentRecord IsNot Nothing Then

            Dim AllowOpen As Boolean = True
            If Not IgnorePermissionsWhenOpening Then

                ' Opening a confidential attachment is denied only when all three checks fail: the
                ' global AllowViewConfidentialAttachments action, being its creator (user names
                ' compared case-insensitively) and an Open permission on this AttachmentID. A user
                ' with none of these is refused, and any one of them is enough to open.
                If attachmentRecord.IsConfidential.Value Then
                    'check permissions to see if the user can view the attachment
                    Dim CurrentUser As String = CCCAuthenticationLibrary.GetCurrentUserName(Nothing)
                    If CCCPermissionsLibrary.DoesUserHavePermission(CurrentUser, "AllowViewConfidentialAttachments", "Allow", "Action", True) = False Then
                        If String.Equals(attachmentRecord.CreatedBy, CurrentUser, StringComparison.OrdinalIgnoreCase) = False Then
                            'check they have permission to open this instance of attachment
                            If CCCPermissionsLibrary.DoesUserHavePermission(CurrentUser, attachmentRecord.AttachmentID.Value.ToString(), "Open", PermissionObjectType.Attachment, True) = False Then
                                AllowOpen = False
                            End If
                        End If
                    End If
                End If
            End If
            If AllowOpen Then
                CCCFileLibrary.OpenFile(attachmentRecord.FileID.Value, True)
            Else
                Dim message As String = "You do not have permission to open the selected attachment"
                ' Denial is raised as a CCCPermissionException rather than shown as a message, so
                ' the code that invoked the command decides how to report it.
                Throw New CCCPermissionException(message, Nothing)
            End If
        Else
            CCCMessagePresentation.ShowMessage("Please select a file before trying to open it", "No File Selected", ctl.FindForm(), ctl, MessageIconType.ErrorMessage)
        End If

    End Sub

#End Region

#Region "Public Properties"

    ''' <summary>
    ''' When True, any selected attachment opens without the confidential-permission checks.
    ''' </summary>
    Public Property IgnorePermissionsWhenOpening As Boolean

#End Region

End Class

Public Class CCCRemoveAttachmentCommand
    Inherits CCCbaseAttachmentCommand


#Region "Construction and Finalisation"

    Sub New()
        MyBase.New()
        SetProperties("Remove...", "Remove the selected file attachment", BrivaBexResourcesLibrary.Delete, New Keys() {Keys.Control Or Keys.Alt Or Keys.R})
    End Sub

#End Region

#Region "Overridden Methods"

    Public Overrides Function GetIsEnabled() As Boolean
        Dim IsEnabled As Boolean = MyBase.GetIsEnabled()
        If IsVisible Then
            ' Unlike the open command, this also requires DoesUserHaveDeletePermission, so users
            ' without it see the command disabled.
            IsEnabled = IsEnabled AndAlso (AttachmentPanel IsNot Nothing AndAlso AttachmentPanel.IsSingleAttachmentSelected AndAlso DoesUserHaveDeletePermission)
        Else
            IsEnabled = False
        End If

        Return IsEnabled
    End Function

    Protected Overrides Sub ExecuteCore(ctl As Control)

        DeleteSelectedFile(ctl)

        ' The caption refresh runs whether the user confirmed, cancelled or hit an error, because
        ' DeleteSelectedFile handles those cases itself and never throws.
        If AttachmentPanel IsNot Nothing Then AttachmentPanel.ForceRefreshContextPanelCaption()

    End Sub

#End Region

#Region "Implementation"

    Private Sub DeleteSelectedFile(ctl As Control)

        Try
            Dim itemToRemove As ListViewItem = Nothing
            ' Only a selection of exactly one item counts, so selecting zero or several items
            ' leaves itemToRemove as Nothing and shows the message below.
            If AttachmentPanel.ListViewAttachments.SelectedItems.Count = 1 Then
                itemToRemove = AttachmentPanel.ListViewAttachments.SelectedItems(0)
            End If

            If itemToRemove IsNot Nothing Then
                ' Declining the confirmation leaves both the database and the list unchanged.
                If CCCMessagePresentation.ShowAskConfirmDelete("Attachment", "Attachments", 1, itemToRemove.Text, ctl.FindForm(), ctl) Then


                    ' The list item's Tag carries the attachment row that the panel showed.
                    Dim attachment As CCC_RecordAttachmentRow = itemToRemove.Tag
                    Dim dbInfo As CCCDatabaseConnectInfo = attachment.Table.GetDBInfoDataWillComeFrom

                    ' The load and delete run in a transaction on the attachment table's own
                    ' connection. An exception before Complete disposes the scope uncompleted and
                    ' jumps to the generic error message.
                    Using trans As New CCCTransactionScope(dbInfo)
                        Dim table As CCC_RecordAttachmentDataTable = CCCObjectFactory.CreateObject(Of CCC_RecordAttachmentDataTable)(Me)
                        Dim view As CCCDataViewDataSet = CCCDataViewDataSet.CreateDataView(table)
                        ' The fresh table is filtered to this AttachmentID, so Load and Delete
                        ' with the same view touch only that attachment's rows.
                        view.Filters.SetColumnFilter(table.AttachmentIDColumn, attachment.AttachmentID.Value, FilterOperator.OperatorEquals)
                        table.TableAdapter.Load(table, view)
                        table.TableAdapter.Delete(table, view)
                        trans.Complete()
                    End Using

                    ' The list item is removed only after the transaction completes, so a failed
                    ' delete leaves the attachment visible.
                    AttachmentPanel.ListViewAttachments.Items.RemoveAt(itemToRemove.Index)
                End If
            Else
                CCCMessagePresentation.ShowMessage("Please select a file before trying to delete it", "No File Selected", ctl.FindForm(), ctl, MessageIconType.ErrorMessage)
            End If
        Catch ex As Exception
            ' Any failure, including a missing panel, gets this one generic message and the
            ' exception details are not shown.
            CCCMessagePresentation.ShowMessage("Could not delete file", "File Error", ctl.FindForm(), ctl, MessageIconType.ErrorMessage)
        End Try

    End Sub

#End Region

End Class

Public Class CCCRemoveItemsFromListCommand
    Inherits CCCbaseEditListCommand

#Region "Construction and Finalisation"

    Public Sub New()
        MyBase.New()

        SetProperties("Remove from List", "Remove rows selected in grid from the selected list (if they exist in the list)", BrivaBexResourcesLibrary.RemoveFromList, New Keys() {Keys.Control Or Keys.Alt Or Keys.R})
    End Sub

#End Region

#Region "Overridden Methods"

    Protected Overrides Sub ExecuteListCommand(ctl As Control)

        RemoveListItems(ctl)

    End Sub

#End Region

#Region "Implementation"

    ''' <summary>
    ''' Builds one CCCListItem per row selected in the current context, asks CCCListLibrary to
    ''' remove them from the selected list, and then works out how many were removed from the list's
    ''' Number before and after.
    ''' </summary>
    Protected Overridable Sub RemoveListItems(ctl As Control)

        ' SelectedListRow must be set by the base command before this runs.
        CCCCheck.CheckNotNothing(SelectedListRow, "Selected List")

        Dim context As ICCCApplicationContext = CCCApplicationContext.GetCurrentContext
        Dim Items As CCCDataRow() = context.GetItems
        Dim numItems As Integer = Items.Length
        Dim previousNumberOfItemsInList As Integer = 0
        ' An empty Number counts as a previous size of 0.
        If SelectedListRow.Number.HasValue Then
            previousNumberOfItemsInList = SelectedListRow.Number.Value
        End If

        Dim ListItemArray As New List(Of CCCListItem)
        If numItems > 0 Then

            For Each Item As CCCDataRow In Items
                Dim ListItem As New CCCListItem
                ' Each primary key column adds one value in PrimaryKey order, so a composite key
                ' gives several values per item.
                For Each col As DataColumn In Item.Table.PrimaryKey
                    ListItem.PrimaryKeyValues.Add(Item.GetItemData(col))
                Next
                ListItem.RowDescription = Item.GetRowDescription
                ListItem.ListID = SelectedListRow.ListID.Value
                ListItemArray.Add(ListItem)
            Next
        End If

        CCCListLibrary.RemoveListItems(SelectedListRow.ListID.Value, ListItemArray)

        ' Reloading the row refreshes SelectedListRow.Number, so the later read gives the list
        ' size after removal.
        Grid.ReloadSingleRowToShowChangedData(SelectedListRow)

        Dim newNumberOfItemsInList As Integer = 0
        If SelectedListRow.Number.HasValue Then
            newNumberOfItemsInList = SelectedListRow.Number.Value
        End If
        ' Example: 10 items before, 7 after and 5 selected gives 3 removed, which shows the "3 of
        ' the 5 selected rows" text. An empty Number after the reload gives -1.
        Dim numberOfItemsRemoved As Integer = If(SelectedListRow.Number.HasValue, previousNumberOfItemsInList - newNumberOfItemsInList, -1)

        Dim message As String = ""

        ' With nothing selected, 0 equals 0 and this "All selected rows" text is shown. A negative
        ' difference, such as an empty Number before and a set one after, or an empty Number after,
        ' falls to the generic success text.
        If numberOfItemsRemoved = numItems Then
            message = String.Format("All selected rows in '{0}' successfully removed from list '{1}'.", context.ContextDescription, SelectedListRow.ListName)
        ElseIf numberOfItemsRemoved > 0 Then
            message = String.Format("{0} of the {1} selected rows in '{2}' successfully removed from list '{3}'." & vbCrLf & "Some of the selected rows do not exist in this list.", numberOfItemsRemoved, numItems,
     context.ContextDescription, SelectedListRow.ListName)
        ElseIf numberOfItemsRemoved = 0 Then
            message = String.Format("All selected rows in '{0}' do not exist in list '{1}'.", context.ContextDescription, SelectedListRow.ListName)
        Else
            message = String.Format("Selected rows in '{0}' successfully removed from list '{1}'.", context.ContextDescription, SelectedListRow.ListName)
        End If

        ' A fading info message reports the result without blocking the user.
        CCCMessagePresentation.ShowMessage(message, "Remove List Items", ctl.FindForm, ctl, MessageIconType.InfoMessage, MessageType.FadingMessage)

    End Sub

#End Region

End Class

Public Class CCCShowNotInListCommand
    Inherits CCCShowListCommand


#Region "Construction and Finalisation"

    Sub New()
        MyBase.New()

        SetProperties("Show Not In List", "Show the items that are NOT in the selected list (i.e. Filter the grid to exclude those records)", BrivaBexResourcesLibrary.FilterExcludeSelection, New Keys() {Keys.Control Or Keys.Alt Or Keys.I})

    End Sub

#End Region

#Region "Overridden Methods"

    Protected Overrides Function GetFilterRow(view As CCCDataViewDataSet, ListID As Guid) As CCC_DataView_FilterExpressionRow

        ' The grid excludes rows in the chosen list through a NotInList filter on the list's ID.
        Return view.Filters.AddRow(ListID, FilterOperator.OperatorNotInList)

    End Function

    Protected Overrides Function GetCommandExecutedMessage(ListName As String, ContextDescription As String) As String
        Return String.Format("Items in the List '{0}' are now excluded in the '{1}' screen.", ListName, ContextDescription)
    End Function

#End Region

End Class

Public Class CCCShowNotSentMessagesCommand
    Inherits CCCShowSentMessagesCommand


#Region "Construction and Finalisation"

    Sub New()
        MyBase.New()

        SetProperties("Show Not Sent Messages", "Show the records that have NOT been sent the selected message (i.e. Filter the grid to exclude those records that have been sent the message)", BrivaBexResourcesLibrary.FilterExcludeSelection, New Keys() {Keys.Control Or Keys.Alt Or Keys.O})

        ' MyBase.New has already hooked the base class's own private handler, so this adds a
        ' second subscription to the shared event.
        AddHandler CCCApplicationContext.ContextChanged, AddressOf AppContextChanged

        ' This is set after MyBase.New, which set InList, so this value wins. The inherited
        ' ExecuteCore then adds a NotInList filter and puts "NOT " into its messages.
        OperatorToUse = FilterOperator.OperatorNotInList

    End Sub

#End Region

#Region "Overridden Methods"

    Protected Overrides Sub Dispose(disposing As Boolean)
        MyBase.Dispose(disposing)
        ' ContextChanged is a shared event, so without this the handler would keep the command
        ' reachable after disposal.
        RemoveHandler CCCApplicationContext.ContextChanged, AddressOf AppContextChanged
    End Sub

#End Region

#Region "Implementation"

    Private Sub AppContextChanged(sender As Object, e As EventArgs)
        ' Raising OnPropertiesChanged lets listeners re-read enablement and visibility, which
        ' depend on the current context.
        Me.OnPropertiesChanged()
    End Sub

#End Region

End Class

Public Class CCCShowSentMessagesCommand
    Inherits CCCbaseGridCommand


#Region "Construction and Finalisation"

    Sub New()
        MyBase.New()

        ' InList is the default operator, and subclasses replace it after this constructor runs.
        OperatorToUse = FilterOperator.OperatorInList
        SetProperties("Show Sent Messages", "Show the records that have been sent the selected message (i.e. Filter the grid to show those records)", BrivaBexResourcesLibrary.FilterBySelection, New Keys() {Keys.Control Or Keys.Alt Or Keys.S})
        ' The subscription to the shared ContextChanged event is removed again in Dispose.
        AddHandler CCCApplicationContext.ContextChanged, AddressOf AppContextChanged

    End Sub

#End Region

#Region "Overridden Methods"

    Protected Overrides Sub Dispose(disposing As Boolean)
        MyBase.Dispose(disposing)
        RemoveHandler CCCApplicationContext.ContextChanged, AddressOf AppContextChanged
    End Sub

    Private Sub AppContextChanged(sender As Object, e As EventArgs)
        Me.OnPropertiesChanged()
    End Sub

    Protected Overrides Sub ExecuteCore(ctl As Control)

        ' MyContext fetches the current context on each access, so one copy is held to keep the
        ' whole run on the same context.
        Dim context As ICCCApplicationContext = MyContext
        If context IsNot Nothing Then

            ' Only a report row counts as a selected message, and any other row type gives Nothing
            ' here.
            Dim selectedRecord As CCC_vReportsWithDataSourceLinksRow = TryCast(Me.Grid.SelectedRow, CCC_vReportsWithDataSourceLinksRow)

            If selectedRecord Is Nothing Then
                CCCMessagePresentation.ShowMessage("Please select a Message first.", "No Message Selected", ctl.FindForm, ctl, MessageIconType.ErrorMessage)
                Exit Sub
            End If

            Dim reportID As Guid = selectedRecord.ReportID.GetValueOrDefault
            ' A report row with no ReportID ends the command silently, with no message.
            If reportID = Guid.Empty Then
                Exit Sub
            End If

            If Not context.IsGrid Then
                CCCMessagePresentation.ShowMessage("The current screen does not support showing records that have been sent messages", "Show Sent Messages Not Supported", ctl.FindForm, ctl, MessageIconType.WarningMessage, MessageType.PersistantMessage)
                Exit Sub
            End If
            Dim view As CCCDataViewDataSet = context.GetFilter

            ' An empty IsPerson value is treated as False, which picks the DataUsedInMessage
            ' column.
            Dim IsPerson As Boolean = view.GetDataSourceDefinition.DataSourceRow.IsPerson.GetValueOrDefault

            ' Removing all user expressions first means the message filter replaces any filter the
            ' user had built, rather than narrowing it.
            view.Filters.RemoveAllUserExpressions(False)

            Dim Filter As CCC_DataView_FilterExpressionRow

            If IsPerson Then
                Filter = view.Filters.AddRow(reportID, OperatorToUse, ColumnType.PersonSentMessage)
            Else
                Filter = view.Filters.AddRow(reportID, OperatorToUse, ColumnType.DataUsedInMessage)
            End If

            ' The filter is marked user-editable, so the user can later change or remove it like a
            ' hand-made filter.
            Filter.IsUserEditable = True
            context.ApplyFilter()

            Dim Params As String = ""
            ' Example: with NotInList on a person source the text reads "People that have NOT been
            ' sent the Message 'X'…", and with InList on a non-person source it reads "Data used
            ' in messages shown".
            If OperatorToUse = FilterOperator.OperatorNotInList Then Params = "NOT "
            Dim messageDesign, messageConfirm As String
            If IsPerson Then
                messageDesign = "People that have " & Params & "been sent the Message '{0}' are now shown in the '{1}' screen."
                messageConfirm = "People " & Params & "sent messages shown"
            Else
                messageDesign = "Data Records that have " & Params & "been used to generate the Message '{0}' are now shown in the '{1}' screen."
                messageConfirm = "Data " & Params & "used in messages shown"
            End If

            CCCMessagePresentation.ShowMessage(String.Format(messageDesign, selectedRecord.ReportName, context.ContextDescription),
                                               messageConfirm, ctl.FindForm, ctl, MessageIconType.InfoMessage)
        End If

    End Sub

    Public Overrides Function GetIsEnabled() As Boolean
        Dim IsEnabled As Boolean = MyBase.GetIsEnabled()
        If IsVisible Then
            ' The command is enabled only when exactly one record is selected, multiple selection
            ' is off and a row is actually present.
            IsEnabled = IsEnabled And Grid IsNot Nothing AndAlso Grid.IsSingleRecordSelected AndAlso Not Grid.AreMultipleRecordsSelected AndAlso Grid.SelectedRow IsNot Nothing
        Else
            IsEnabled = False
        End If

        Return IsEnabled
    End Function

    Public Overrides Function GetIsVisible() As Boolean
        Dim IsVisible As Boolean = MyBase.GetIsVisible()
        If IsVisible Then
            ' The command is visible only while the current context is a grid, because ExecuteCore
            ' filters that grid.
            IsVisible = IsVisible AndAlso MyContext IsNot Nothing AndAlso MyContext.IsGrid
        Else
            IsVisible = False
        End If
        Return IsVisible
    End Function

#End Region

#Region "Private Members"

    ''' <summary>
    ''' This decides whether ExecuteCore keeps (InList) or excludes (NotInList) the records linked
    ''' to the selected message.
    ''' </summary>
    Protected Property OperatorToUse As FilterOperator
    ''' <summary>
    ''' The context is not cached, so each read reflects whatever context is current at that moment.
    ''' </summary>
    Protected ReadOnly Property MyContext As ICCCApplicationContext
        Get
            Return CCCApplicationContext.GetCurrentContext
        End Get
    End Property

#End Region

End Class
