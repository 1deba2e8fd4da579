''' <summary>
''' Loads, counts, deletes and sets the status of team object rows. Each static helper creates its
''' own table through FENSALIXObjectFactory and describes the work with a FENSALIXDataViewDataSet,
''' whose columns and filters decide what the TableAdapter loads or deletes. The UpdateRowStatus_
''' helpers change row values in memory only, and GetPendingTeamsObjectDataView then selects rows by
''' the statuses they set. Deleting a team's objects removes the linked channel object rows before
''' the team object rows.
''' </summary>
Public Class FENSALIX_AzureADTeams_ObjectDataTable
  Inherits baseFENSALIX_AzureADTeams_ObjectDataTable

  <Obsolete("Use FENSALIXObjectFactory to create this DataTable")>
  Public Sub New()
    MyBase.New()
  End Sub

  Protected Sub New(ByVal ThisOverloadIgnoresObsoleteWarning As Boolean)
    MyBase.New()
  End Sub

  Public Overrides Sub JustBuiltSelectCommandText(CommandText As String)

    MyBase.JustBuiltSelectCommandText(CommandText)

  End Sub

  ''' <summary>
  ''' Marks a row as sent and resets its processing status to NoChange, so the pending view no
  ''' longer selects it. SentDate takes the local Now() and any earlier error is cleared.
  ''' </summary>
  Public Shared Sub UpdateRowStatus_Success(row As FENSALIX_AzureADTeams_ObjectRow)
    row.AzureADSendingStatusID = AzureADSendingStatus.SentSuccessfully
    row.AzureADProcessingStatusID = AzureADProcessingStatus.NoChange
    row.SentDate = Now()
    row.ErrorMessage = ""
  End Sub


  ''' <summary>
  ''' Works like the success case but leaves SentDate unchanged. CountTeamObjects does not count
  ''' Expired rows.
  ''' </summary>
  Public Shared Sub UpdateRowStatus_Expire(row As FENSALIX_AzureADTeams_ObjectRow)
    row.AzureADSendingStatusID = AzureADSendingStatus.Expired
    row.AzureADProcessingStatusID = AzureADProcessingStatus.NoChange
    row.ErrorMessage = ""
  End Sub

  ''' <summary>
  ''' Pending together with Deleted is a pair the pending view selects, because Deleted is not
  ''' NoChange.
  ''' </summary>
  Public Shared Sub UpdateRowStatus_Deleted(row As FENSALIX_AzureADTeams_ObjectRow)
    row.AzureADSendingStatusID = AzureADSendingStatus.Pending
    row.AzureADProcessingStatusID = AzureADProcessingStatus.Deleted
    row.ErrorMessage = ""
  End Sub

  ''' <summary>
  ''' Any non-null failed value, False included, sets the sending status to Failed. Nothing keeps
  ''' the current status and only records errorMessage.
  ''' </summary>
  Public Shared Sub UpdateRowStatus_Fail(row As FENSALIX_AzureADTeams_ObjectRow, ByVal errorMessage As String, ByVal failed As Boolean?)
    If failed IsNot Nothing Then row.AzureADSendingStatusID = AzureADSendingStatus.Failed
    row.ErrorMessage = errorMessage
  End Sub

  ''' <summary>
  ''' The result always includes the external id column and filters to rows still Pending whose
  ''' processing status is anything but NoChange.
  ''' </summary>
  Public Function GetPendingTeamsObjectDataView() As FENSALIXDataViewDataSet
    GetPendingTeamsObjectDataView = FENSALIXDataViewDataSet.CreateDataView(Me)
    GetPendingTeamsObjectDataView.Columns.AddDBColumns(False, False)
    GetPendingTeamsObjectDataView.Columns.EnsureColumnIsSelected(False, False, Me.ExternalAzureADTeamsIDColumn)
    GetPendingTeamsObjectDataView.Filters.SetColumnFilter(Me.AzureADSendingStatusIDColumn, AzureADSendingStatus.Pending)
    GetPendingTeamsObjectDataView.Filters.SetColumnFilter(Me.AzureADProcessingStatusIDColumn, AzureADProcessingStatus.NoChange, FilterOperator.OperatorNotEquals)
  End Function

  ''' <summary>
  ''' Loads every DB column of one team's rows into a new table. When azureADObjectType is given, it
  ''' adds a second filter on object type.
  ''' </summary>
  Public Shared Function GetTeamObjectsByTeamId(TeamID As Guid?, Optional azureADObjectType As AzureADObjectType? = Nothing) As FENSALIX_AzureADTeams_ObjectDataTable

    GetTeamObjectsByTeamId = FENSALIXObjectFactory.CreateObject(Of FENSALIX_AzureADTeams_ObjectDataTable)()
    Dim DataView As FENSALIXDataViewDataSet = FENSALIXDataViewDataSet.CreateDataView(GetTeamObjectsByTeamId)
    DataView.Columns.AddDBColumns(False, False)
    DataView.Filters.SetColumnFilter(GetTeamObjectsByTeamId.AzureADTeamsIDColumn, TeamID)
    If azureADObjectType IsNot Nothing Then DataView.Filters.SetColumnFilter(GetTeamObjectsByTeamId.AzureADObjectTypeIDColumn, azureADObjectType)
    GetTeamObjectsByTeamId.TableAdapter.Load(GetTeamObjectsByTeamId, DataView)

  End Function

  Public Shared Function CountTeamObjects(ByVal TeamID As Guid?, Optional azureADObjectType As AzureADObjectType? = Nothing) As Integer
    Dim dt = FENSALIXObjectFactory.CreateObject(Of FENSALIX_AzureADTeams_ObjectDataTable)()
    Dim dv As FENSALIXDataViewDataSet = FENSALIXDataViewDataSet.CreateDataView(dt)
    ' Only the primary key is selected, because only the row count is used.
    dv.Columns.Clear()
    dv.Columns.AddPKColumns()
    dv.Filters.SetColumnFilter(dt.AzureADTeamsIDColumn, TeamID)
    If azureADObjectType IsNot Nothing Then dv.Filters.SetColumnFilter(dt.AzureADObjectTypeIDColumn, azureADObjectType)
    ' Expired rows are left out, so three rows with one Expired give 2.
    dv.Filters.SetColumnFilter(dt.AzureADSendingStatusIDColumn, AzureADSendingStatus.Expired, FilterOperator.OperatorNotEquals)
    dt.TableAdapter.Load(dt, dv)

    If dt Is Nothing Then
      CountTeamObjects = Nothing
    Else
      CountTeamObjects = dt.Rows.Count
    End If

  End Function

  Public Shared Sub DeleteTeamObjectByTeamID(TeamID As Guid?)

    Dim teamObjectDataTable = FENSALIXObjectFactory.CreateObject(Of FENSALIX_AzureADTeams_ObjectDataTable)()
    Dim dv As FENSALIXDataViewDataSet = FENSALIXDataViewDataSet.CreateDataView(teamObjectDataTable)
    dv.Filters.SetColumnFilter(teamObjectDataTable.AzureADTeamsIDColumn, TeamID)
    Dim channelObjectDataTable = FENSALIXObjectFactory.CreateObject(Of FENSALIX_AzureADChannel_ObjectDataTable)()
    Dim channelObjectBindingSource As FENSALIXDataViewDataSet = FENSALIXDataViewDataSet.CreateDataView(channelObjectDataTable)
    ' Restricts channel rows through the team view dv, so only channels linked to this team are
    ' deleted.
    channelObjectBindingSource.Filters.AddLinkedFilter(dv)
    ' Channel rows go first, while the team rows that the linked filter refers to still exist.
    channelObjectDataTable.TableAdapter.Delete(channelObjectDataTable, channelObjectBindingSource)
    teamObjectDataTable.TableAdapter.Delete(teamObjectDataTable, dv)

  End Sub

  Public Overrides Sub DefaultValuesFromMetaData(Row As FENSALIXDataRow)
  End Sub

  Public Overrides Sub SetLinkedColumns(Row As FENSALIXDataRow, ColumnsAlreadyLoaded() As FENSALIXDataColumn, LinkedColumnsNeeded() As FENSALIXDataColumn)
  End Sub

  Public Overridable Function SetLinkedColumnValuesFromDataSet(Row As FENSALIXDataRow, ColumnsAlreadyLoaded() As FENSALIXDataColumn, ColumnsNeeded() As FENSALIXDataColumn) As FENSALIXDataColumn()
    Return Nothing
  End Function

End Class
