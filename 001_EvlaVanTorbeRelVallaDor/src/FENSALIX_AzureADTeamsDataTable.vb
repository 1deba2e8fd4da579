' Holds team rows with shared helpers that move one row between sending and processing states,
' plus two filtered views that pick the rows needing work. Rows from GetPendingTeamsDataView are
' marked with UpdateRowStatus_Success or UpdateRowStatus_Fail. Rows from GetExpiresOnTeamsDataView
' are marked with UpdateRowStatus_Expire. Both status updates set values that remove the row from
' the view that selected it.
Imports FENSALIXEncryption
Imports VallaDor


Public Class FENSALIX_AzureADTeamsDataTable
    Inherits baseFENSALIX_AzureADTeamsDataTable
    ''' <summary>
    ''' this class, and all classes which inherit from it, should be created using FENSALIXObjectFactory
    ''' </summary>
    <Obsolete("Use FENSALIXObjectFactory to create this DataTable")>
    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' this class, and all classes which inherit from it, should be created using FENSALIXObjectFactory
    ''' </summary>
    Protected Sub New(ThisOverloadIgnoresObsoleteWarning As Boolean)
        MyBase.New()
    End Sub

    Public Overrides Sub JustBuiltSelectCommandText(CommandText As String)
        MyBase.JustBuiltSelectCommandText(CommandText)
    End Sub

    Public Shared Sub UpdateRowStatus_Success(row As FENSALIX_AzureADTeamsRow)
        row.AzureADSendingStatusID = AzureADSendingStatus.SentSuccessfully
        row.AzureADProcessingStatusID = AzureADProcessingStatus.NoChange
        ' Only success stamps SentDate, with local time.
        row.SentDate = Now
        row.ErrorMessage = ""
    End Sub

    ''' <summary>
    ''' SentDate is left unchanged.
    ''' </summary>
    Public Shared Sub UpdateRowStatus_Expire(row As FENSALIX_AzureADTeamsRow)
        row.AzureADSendingStatusID = AzureADSendingStatus.Expired
        row.AzureADProcessingStatusID = AzureADProcessingStatus.NoChange
        row.ErrorMessage = ""
    End Sub

    ''' <summary>
    ''' Pending with a processing status other than NoChange puts the row back into
    ''' GetPendingTeamsDataView.
    ''' </summary>
    Public Shared Sub UpdateRowStatus_Deleted(row As FENSALIX_AzureADTeamsRow)
        row.AzureADSendingStatusID = AzureADSendingStatus.Pending
        row.AzureADProcessingStatusID = AzureADProcessingStatus.Deleted
        row.ErrorMessage = ""
    End Sub


    ''' <summary>
    ''' Any non-null failed value, True or False, sets Failed; Nothing leaves the status as it is
    ''' and only records the message.
    ''' </summary>
    Public Shared Sub UpdateRowStatus_Fail(row As FENSALIX_AzureADTeamsRow, errorMessage As String, failed As Boolean?)
        If failed.HasValue Then
            row.AzureADSendingStatusID = AzureADSendingStatus.Failed
        End If
        row.ErrorMessage = errorMessage
    End Sub

    Public Function GetPendingTeamsDataView() As FENSALIXDataViewDataSet
        Dim CurrentDataView = FENSALIXDataViewDataSet.CreateDataView(Me)
        CurrentDataView.Columns.AddDBColumns(False, False)
        CurrentDataView.Columns.EnsureColumnIsSelected(False, False, Me.TeamsTemplateNameColumn)
        CurrentDataView.Filters.SetColumnFilter(Me.AzureADSendingStatusIDColumn, AzureADSendingStatus.Pending)
        ' Success and expiry set processing to NoChange, so those rows drop out here.
        CurrentDataView.Filters.SetColumnFilter(Me.AzureADProcessingStatusIDColumn, AzureADProcessingStatus.NoChange, FilterOperator.OperatorNotEquals)
        Return CurrentDataView
    End Function


    Public Function GetExpiresOnTeamsDataView() As FENSALIXDataViewDataSet
        Dim CurrentDataView = FENSALIXDataViewDataSet.CreateDataView(Me)
        CurrentDataView.Columns.AddDBColumns(False, False)

        ' Rows with a blank expiry date are excluded before the date comparison.
        CurrentDataView.Filters.SetColumnFilter(Me.ExpiresOnColumn, Nothing, FilterOperator.OperatorNotIsBlank)
        CurrentDataView.Filters.SetColumnFilter(Me.ExpiresOnColumn, Now, FilterOperator.OperatorLessThanOrEquals)
        ' Rows already marked Expired are skipped, so each expired row is returned until it is
        ' marked.
        CurrentDataView.Filters.SetColumnFilter(Me.AzureADSendingStatusIDColumn, AzureADSendingStatus.Expired, FilterOperator.OperatorNotEquals)

        Return CurrentDataView
    End Function

    ''' <summary>
    ''' Left empty, so no metadata defaults are applied to new rows.
    ''' </summary>
    Public Overrides Sub DefaultValuesFromMetaData(Row As FENSALIXDataRow)

    End Sub

    Public Overrides Sub SetLinkedColumns(ByVal Row As FENSALIXDataRow, ByVal ColumnsAlreadyLoaded As FENSALIXDataColumn(), LinkedColumnsNeeded As FENSALIXDataColumn())

    End Sub

    ''' <summary>
    ''' Always returns Nothing.
    ''' </summary>
    Public Overridable Function SetLinkedColumnValuesFromDataSet(ByVal Row As FENSALIXDataRow, ByVal ColumnsAlreadyLoaded() As FENSALIXDataColumn, ByVal ColumnsNeeded() As FENSALIXDataColumn) As FENSALIXDataColumn()

        Return Nothing
    End Function

End Class
