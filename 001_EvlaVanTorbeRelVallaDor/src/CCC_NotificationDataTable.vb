Imports EvlaVan.TorbeRel.VallaDor.DataAccess
Imports EvlaVan.TorbeRel.VallaDor.CCCReportWizard

Public Class CCC_NotificationDataTable
  Inherits baseCCC_NotificationDataTable


  <Obsolete("Use CCCObjectFactory to create this DataTable")>
  Public Sub New()
    MyBase.New()
  End Sub

  Protected Sub New(ByVal ThisOverloadIgnoresObsoleteWarning As Boolean)
    MyBase.New()

  End Sub

  Public Overrides Sub JustBuiltSelectCommandText(CommandText As String)
    MyBase.JustBuiltSelectCommandText(CommandText)

  End Sub

  Public Overrides Sub CustomDefaultValues(Row As CCC_NotificationRow)
    MyBase.CustomDefaultValues(Row)

    Row.IsPrivate = False
  End Sub

  Public Overrides Sub CustomValidateRow(Row As CCC_NotificationRow)

    If CCCExecutionContext.ContainsScreen("CCCStatColumnWizard") Then
      Exit Sub
    End If

    MyBase.CustomValidateRow(Row)

    If Row.IsPrivate.GetValueOrDefault() AndAlso CCCBlankLibrary.IsBlankIgnoreSpaces(Row.Title) Then
      Row.BrokenRules.Add("A Message flagged as 'Is Private' must have a Title.")
    End If

    If Row.BrokenRules.IsAllValid Then
      CCCValidationLibrary.ValidateNotBlank(Row.Message, "Message Text", EnforcementLevel.StrictEnforcement, Row.BrokenRules)
      If Len(Row.Title) > 0 Then
        Row.BrokenRules.AppendRules(CCCMessageLibrary.ValidateTextForInvalidTags(Row.Title, EnforcementLevel.StrictEnforcement, "Title"))
      End If
      If Len(Row.Message) > 0 Then
        Row.BrokenRules.AppendRules(CCCMessageLibrary.ValidateTextForInvalidTags(Row.Message, EnforcementLevel.StrictEnforcement, "Report/Message"))
      End If

    End If

  End Sub

  Public Function NewCCC_NotificationRow(ReportDefinition As CCCReportDataSet, Body As String, Data As DataRow, PendingID As Guid, RowPrimaryKeyValue As String, RowDescription As String, UserViewDataSource As CCCDataViewDataSet) As CCC_NotificationRow
    Dim Row As CCC_NotificationRow
    Dim rowReport As CCC_ReportRow
    Dim rowFirstDS As CCC_DataSourceRow

    Row = NewRow()

    'Get the reportID from the ReportDefinition object.
    rowReport = ReportDefinition.Report(0)
    Row.ReportID = rowReport.ReportID
    rowReport = Nothing

    Row.Message = Body
    Row.RowPrimaryKeyValue = RowPrimaryKeyValue

    rowFirstDS = ReportDefinition.FindPersonDataSourceDefinition().DataSourceRow
    Row.TableName = rowFirstDS.DataSourceName
    Row.DataSourceID = rowFirstDS.DataSourceID
    rowFirstDS = Nothing

    Row.RowDescription = RowDescription

    Return Row

  End Function

  Public Shared Function SendCustomNotificationToUser(SystemUserID As Guid?, Message As String) As CCC_NotificationRow
    Dim oNotificationTable As CCC_NotificationDataTable = CCCObjectFactory.CreateObject(Of CCC_NotificationDataTable)()
    Dim oNotificationRow As CCC_NotificationRow = oNotificationTable.NewRow()
    oNotificationRow.SystemUserID = SystemUserID
    oNotificationRow.Message = Message
    oNotificationTable.AddRow(oNotificationRow)
    oNotificationTable.Save()
    Return oNotificationRow
  End Function

  Public Shared Function SendCustomNotificationToEveryone(Message As String) As CCC_NotificationRow
    Return SendCustomNotificationToUser(Nothing, Message)
  End Function

  Public Sub MarkAllMyNotificationsAsRead()
    TableAdapter.MarkAllMyNotificationsAsRead()
  End Sub

  Public Sub MarkNotificationsAsRead(NotificationIDs As List(Of Guid))
    TableAdapter.MarkNotificationsAsRead(NotificationIDs)
  End Sub

  Public Sub MarkNotificationAsRead(rowNotification As CCC_NotificationRow)
    Dim NotificationIDs As New List(Of Guid)(New Guid() {rowNotification.NotificationID.GetValueOrDefault()})
    MarkNotificationsAsRead(NotificationIDs)
  End Sub

  Public Shared Function GetCountOfUnreadNotifications(ByVal SystemUserID As System.Guid) As Integer
    Dim AllUserID As Guid = SystemUserID
    Dim CCC_NotificationTable As CCC_NotificationDataTable
    Dim ViewDataSource As CCCDataViewDataSet

    CCC_NotificationTable = CCCObjectFactory.CreateObject(Of CCC_NotificationDataTable)()
    ViewDataSource = CCCDataViewDataSet.CreateDataView(CCC_NotificationTable)

    ViewDataSource.LocalValues.Add("SystemUserID", AllUserID)

    'Select only the NotificationID Column and then Count the number of records with a NotificationID in them.
    ViewDataSource.Columns.EnsureColumnIsSelected(False, False, CCC_NotificationTable.NotificationIDColumn).ColumnTotalAggregationTypeID = AggregateFunction.Count

    ViewDataSource.Filters.StartBracketBlock()
    'Get Notifications for this user
    ViewDataSource.Filters.AddRow(LogicAndOr.And, CCC_NotificationTable.SystemUserIDColumn, FilterOperator.OperatorEquals, AllUserID, False)
    'Get All User Notifications
    ViewDataSource.Filters.AddRow(LogicAndOr.Or, CCC_NotificationTable.SystemUserIDColumn, FilterOperator.OperatorEquals, Nothing, False)
    ViewDataSource.Filters.EndBracketBlock()

    'Only select Unread Notifications
    ViewDataSource.Filters.AddRow(LogicAndOr.And, CCC_NotificationTable.HasBeenReadColumn, FilterOperator.OperatorEquals, False, False)

    Return CCC_NotificationTable.TableAdapter.LoadCount(CCC_NotificationTable, ViewDataSource)
  End Function

  Public Shared Sub DeleteOlderData(LengthOfTimeInMonth As Integer, Optional ByVal UserProps As CCCUserProps = Nothing)
    Dim CCC_NotificationTable As CCC_NotificationDataTable
    Dim ViewDataSource As CCCDataViewDataSet

    CCC_NotificationTable = CCCObjectFactory.CreateObject(Of CCC_NotificationDataTable)()
    CCC_NotificationTable.UserProps = UserProps
    ViewDataSource = CCCDataViewDataSet.CreateDataView(CCC_NotificationTable)
    With ViewDataSource
      .Columns.EnsureColumnsAreSelected(False, False, CCC_NotificationTable.CreatedDateColumn, CCC_NotificationTable.NotificationIDColumn)
      .Filters.SetColumnFilter(CCC_NotificationTable.CreatedDateColumn, CCCDateTimeLibrary.Now.AddMonths(-LengthOfTimeInMonth), FilterOperator.OperatorLessThanOrEquals)
    End With

    Dim CCC_Notification_ReadTable = CCCObjectFactory.CreateObject(Of CCC_Notification_ReadDataTable)()
    CCC_Notification_ReadTable.UserProps = UserProps
    Dim ViewDataSource_ReadTable = CCCDataViewDataSet.CreateDataView(CCC_Notification_ReadTable)
    With ViewDataSource_ReadTable
      .Columns.AddAllColumns(False, False)
      .Columns.EnsureColumnsAreSelected(False, False, CCC_Notification_ReadTable.NotificationIDColumn)
    End With
    ViewDataSource_ReadTable.Filters.RemoveAllNonUserExpressions()
    ViewDataSource_ReadTable.Filters.AddLinkedFilter(ViewDataSource)._Operator = FilterOperator.OperatorExists

    'Delete old children first so that the users do not get DB referential integrity errors when deleting parents.
    CCC_Notification_ReadTable.TableAdapter.Delete(CCC_Notification_ReadTable, ViewDataSource_ReadTable)
    CCC_NotificationTable.TableAdapter.Delete(CCC_NotificationTable, ViewDataSource)
  End Sub

  Public Shared Function GetNotificationRow(message As Object) As CCC_NotificationRow

    Dim notificationRow = TryCast(message, CCC_NotificationRow)

    If notificationRow Is Nothing Then
      notificationRow = CCCDataSerializationLibraryJSON.GetValueFromString(Of CCC_NotificationDataTable)(message.ToString, Nothing).Select().FirstOrDefault()
    End If

    Return notificationRow
  End Function

  Public Overridable Function EnsureIsWebSiteLink(Link As String) As String
    If Len(Link) > 0 AndAlso Not Link.StartsWith("http", System.StringComparison.OrdinalIgnoreCase) Then
      Link = "http://" & Link
    End If
    Return Link
  End Function

End Class
