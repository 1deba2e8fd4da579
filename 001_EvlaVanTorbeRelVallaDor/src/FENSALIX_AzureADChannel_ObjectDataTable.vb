''' <summary>
''' Channel-object rows are managed here through two kinds of shared helpers. One kind sets a row's
''' sending status, processing status and error message for success, expiry, failure or deletion.
''' These helpers only change the row in memory, so saving it is left to the caller. The other kind
''' creates a fresh table through FENSALIXObjectFactory, builds a FENSALIXDataViewDataSet over it
''' with chosen columns and filters, and then loads or deletes through the table's TableAdapter.
''' Each query helper uses its own new table, so calls share no state.
''' </summary>
Public Class FENSALIX_AzureADChannel_ObjectDataTable
    Inherits baseFENSALIX_AzureADChannel_ObjectDataTable

    ''' <summary>
    ''' The Obsolete attribute makes any direct New call raise a compiler warning, which steers
    ''' callers to the factory.
    ''' </summary>
    <Obsolete("Use FENSALIXObjectFactory to create this DataTable")>
    Public Sub New()
        ''Used by FENSALIXObjectFactory via Reflection.  Don't remove
    End Sub

    ''' <summary>
    ''' The Boolean parameter is never read; it only gives a second signature that carries no
    ''' Obsolete attribute.
    ''' </summary>
    Protected Sub New(ByVal ThisOverloadIgnoresObsoleteWarning As Boolean)
        ''Used by FENSALIXObjectFactory via Reflection.  Don't remove
    End Sub

    ''' <summary>
    ''' Only passes the text to the base, so the built select command is left unchanged.
    ''' </summary>
    Public Overrides Sub JustBuiltSelectCommandText(ByVal CommandText As String)
        MyBase.JustBuiltSelectCommandText(CommandText)
    End Sub

    ''' <summary>
    ''' SentDate takes local time from Now, and the cleared error message drops any text left by an
    ''' earlier failure.
    ''' </summary>
    Public Shared Sub UpdateRowStatus_Success(ByVal row As FENSALIX_AzureADChannel_ObjectRow)

        row.AzureADSendingStatusID = AzureADSendingStatus.SentSuccessfully
        row.AzureADProcessingStatusID = AzureADProcessingStatus.NoChange
        row.SentDate = Now
        row.ErrorMessage = ""

    End Sub

    ''' <summary>
    ''' Same as success except that SentDate is left as it was.
    ''' </summary>
    Public Shared Sub UpdateRowStatus_Expire(ByVal row As FENSALIX_AzureADChannel_ObjectRow)

        row.AzureADSendingStatusID = AzureADSendingStatus.Expired
        row.AzureADProcessingStatusID = AzureADProcessingStatus.NoChange
        row.ErrorMessage = ""

    End Sub

    ''' <summary>
    ''' The status becomes Failed whenever failed has a value, so False counts as well as True, and
    ''' only Nothing skips it; the error message is written in every case.
    ''' </summary>
    Public Shared Sub UpdateRowStatus_Fail(ByVal row As FENSALIX_AzureADChannel_ObjectRow, ByVal errorMessage As String, ByVal failed As Boolean?)

        If failed IsNot Nothing Then
            row.AzureADSendingStatusID = AzureADSendingStatus.Failed
        End If

        row.ErrorMessage = errorMessage

    End Sub

    ''' <summary>
    ''' Sending returns to Pending with processing set to Deleted, so the row matches both filters
    ''' of GetPendingChannelObjectDataView and is picked up again.
    ''' </summary>
    Public Shared Sub UpdateRowStatus_Deleted(ByVal row As FENSALIX_AzureADChannel_ObjectRow)

        row.AzureADSendingStatusID = AzureADSendingStatus.Pending
        row.AzureADProcessingStatusID = AzureADProcessingStatus.Deleted
        row.ErrorMessage = ""

    End Sub

    ''' <summary>
    ''' Builds the view but loads nothing: all DB columns plus the two external Teams ID columns,
    ''' limited to Pending rows whose processing status is anything but NoChange. After
    ''' UpdateRowStatus_Success, processing becomes NoChange, so the row drops out.
    ''' </summary>
    Public Function GetPendingChannelObjectDataView() As FENSALIXDataViewDataSet

        Dim dsDataView As FENSALIXDataViewDataSet
        dsDataView = FENSALIXDataViewDataSet.CreateDataView(Me)

        dsDataView.Columns.AddDBColumns(False, False)

        dsDataView.Columns.EnsureColumnIsSelected(False, False, Me.ExternalAzureADTeamsIDColumn)
        dsDataView.Columns.EnsureColumnIsSelected(False, False, Me.ExternalAzureADTeamsObjectIDColumn)


        dsDataView.Filters.SetColumnFilter(Me.AzureADSendingStatusIDColumn, AzureADSendingStatus.Pending)
        dsDataView.Filters.SetColumnFilter(Me.AzureADProcessingStatusIDColumn, AzureADProcessingStatus.NoChange, FilterOperator.OperatorNotEquals)

        Return dsDataView

    End Function

    ''' <summary>
    ''' The object-type filter is added only when azureADObjectType has a value. Expired rows are
    ''' not excluded here, unlike in CountChannelObjects.
    ''' </summary>
    Public Shared Function GetChannelObjectsByChannelId(ChannelID As System.Nullable(Of Guid), Optional azureADObjectType As System.Nullable(Of AzureADObjectType) = Nothing) As FENSALIX_AzureADChannel_ObjectDataTable
        Dim dataSet As FENSALIX_AzureADChannel_ObjectDataTable = FENSALIXObjectFactory.CreateObject(Of FENSALIX_AzureADChannel_ObjectDataTable)()
        Dim dsDataView As FENSALIXDataViewDataSet = FENSALIXDataViewDataSet.CreateDataView(dataSet)

        dsDataView.Columns.AddDBColumns(False, False)


        dsDataView.Filters.SetColumnFilter(dataSet.AzureADTeamsObjectIDColumn, ChannelID)

        If azureADObjectType IsNot Nothing Then
            dsDataView.Filters.SetColumnFilter(dataSet.AzureADObjectTypeIDColumn, azureADObjectType)
        End If

        dataSet.TableAdapter.Load(dataSet, dsDataView)
        Return dataSet
    End Function

    ''' <summary>
    ''' True when at least one row has this external team ID, ChannelObjectName equal to upn, a
    ''' status other than Expired, and a non-blank external channel object ID. Only PK columns are
    ''' selected because just the row count is used.
    ''' </summary>
    Public Shared Function CheckMemberExistsInTeam(externalAzureADTeamsID As String, upn As String) As Boolean
        Dim dataSet As FENSALIX_AzureADChannel_ObjectDataTable = FENSALIXObjectFactory.CreateObject(Of FENSALIX_AzureADChannel_ObjectDataTable)()
        Dim dsDataView As FENSALIXDataViewDataSet = FENSALIXDataViewDataSet.CreateDataView(dataSet)

        dsDataView.Columns.Clear()
        dsDataView.Columns.AddPKColumns()

        dsDataView.Filters.SetColumnFilter(dataSet.ExternalAzureADTeamsIDColumn, externalAzureADTeamsID)
        dsDataView.Filters.SetColumnFilter(dataSet.ChannelObjectNameColumn, upn)
        dsDataView.Filters.SetColumnFilter(dataSet.AzureADSendingStatusIDColumn, AzureADSendingStatus.Expired, FilterOperator.OperatorNotEquals)
        dsDataView.Filters.SetColumnFilter(dataSet.ExternalAzureADChannelObjectIDColumn, Nothing, FilterOperator.OperatorNotIsBlank)

        dataSet.TableAdapter.Load(dataSet, dsDataView)
        If (dataSet.Rows.Count > 0) Then
            Return True
        End If

        Return False
    End Function

    ''' <summary>
    ''' Counts by loading only PK columns and returning Rows.Count. Expired rows are left out, so
    ''' the count can be lower than the number of rows GetChannelObjectsByChannelId returns for the
    ''' same channel.
    ''' </summary>
    Public Shared Function CountChannelObjects(ChannelID As System.Nullable(Of Guid), Optional azureADObjectType As System.Nullable(Of AzureADObjectType) = Nothing) As Integer
        Dim dataSet As FENSALIX_AzureADChannel_ObjectDataTable = FENSALIXObjectFactory.CreateObject(Of FENSALIX_AzureADChannel_ObjectDataTable)()
        Dim dsDataView As FENSALIXDataViewDataSet = FENSALIXDataViewDataSet.CreateDataView(dataSet)

        dsDataView.Columns.Clear()
        dsDataView.Columns.AddPKColumns()

        dsDataView.Filters.SetColumnFilter(dataSet.AzureADTeamsObjectIDColumn, ChannelID)

        If azureADObjectType IsNot Nothing Then
            dsDataView.Filters.SetColumnFilter(dataSet.AzureADObjectTypeIDColumn, azureADObjectType)
        End If

        dsDataView.Filters.SetColumnFilter(dataSet.AzureADSendingStatusIDColumn, AzureADSendingStatus.Expired, FilterOperator.OperatorNotEquals)
        dataSet.TableAdapter.Load(dataSet, dsDataView)
        If (dataSet Is Nothing) Then
            Return 0
        End If

        Return dataSet.Rows.Count
    End Function

    ''' <summary>
    ''' The only filter is ChannelID, so rows of every object type and status, Expired included,
    ''' fall under the Delete.
    ''' </summary>
    Public Shared Sub DeleteChannelObjectByChannelID(ChannelID As System.Nullable(Of Guid))
        Dim dataSet As FENSALIX_AzureADChannel_ObjectDataTable = FENSALIXObjectFactory.CreateObject(Of FENSALIX_AzureADChannel_ObjectDataTable)()
        Dim dsDataView As FENSALIXDataViewDataSet = FENSALIXDataViewDataSet.CreateDataView(dataSet)

        dsDataView.Filters.SetColumnFilter(dataSet.AzureADTeamsObjectIDColumn, ChannelID)
        dataSet.TableAdapter.Delete(dataSet, dsDataView)
    End Sub

    ''' <summary>
    ''' With an empty body, the base defaulting from metadata is not run for these rows.
    ''' </summary>
    Overrides Sub DefaultValuesFromMetaData(ByVal Row As FENSALIXDataRow)


    End Sub

    ''' <summary>
    ''' Empty, so no linked columns are filled for this table.
    ''' </summary>
    Public Overrides Sub SetLinkedColumns(ByVal Row As FENSALIXDataRow, ByVal ColumnsAlreadyLoaded() As FENSALIXDataColumn, ByVal LinkedColumnsNeeded() As FENSALIXDataColumn)

    End Sub

    Public Overridable Function SetLinkedColumnValuesFromDataSet(ByVal Row As FENSALIXDataRow, ByVal ColumnsAlreadyLoaded() As FENSALIXDataColumn, ByVal ColumnsNeeded() As FENSALIXDataColumn) As FENSALIXDataColumn()
        Return Nothing
    End Function

End Class
