#Region " Typed Data Rows and Tables "

<System.Diagnostics.DebuggerStepThrough()> _
Partial Public Class FENSALIX_DataSourceRow
    Inherits FENSALIXTypedDataRowBase(Of FENSALIX_DataSourceDataTable)

    Protected Friend Sub New(ByVal rb As System.Data.DataRowBuilder)
        MyBase.New(rb)
    End Sub

    Public Property AdditionalContexts() As String
        Get
            Return FENSALIXDataTypeConverter.Convert(Of String)(Me.GetItemData(Me.Table.AdditionalContextsColumn))
        End Get
        Set(ByVal value As String)
            Call FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.AdditionalContextsColumn, value)
        End Set
    End Property

    Public Property AllowColumnPermissions() As System.Nullable(Of Boolean)
        Get
            Return FENSALIXDataTypeConverter.Convert(Of System.Nullable(Of Boolean))(Me.GetItemData(Me.Table.AllowColumnPermissionsColumn))
        End Get
        Set(ByVal value As System.Nullable(Of Boolean))
            Call FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.AllowColumnPermissionsColumn, value)
        End Set
    End Property

    Public Property AllowedTenantDataStorageType() As System.Nullable(Of AllowedTenantDataStorageType)
        Get
            Return FENSALIXDataTypeConverter.Convert(Of System.Nullable(Of AllowedTenantDataStorageType))(Me.GetItemData(Me.Table.AllowedTenantDataStorageTypeColumn))
        End Get
        Set(ByVal value As System.Nullable(Of AllowedTenantDataStorageType))
            Call FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.AllowedTenantDataStorageTypeColumn, value)
        End Set
    End Property

    Public Property ApplicationScreens() As String
        Get
            Return FENSALIXDataTypeConverter.Convert(Of String)(Me.GetItemData(Me.Table.ApplicationScreensColumn))
        End Get
        Set(ByVal value As String)
            Call FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.ApplicationScreensColumn, value)
        End Set
    End Property

    Public Property CacheLevel() As System.Nullable(Of CacheLevel)
        Get
            Return FENSALIXDataTypeConverter.Convert(Of System.Nullable(Of CacheLevel))(Me.GetItemData(Me.Table.CacheLevelColumn))
        End Get
        Set(ByVal value As System.Nullable(Of CacheLevel))
            Call FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.CacheLevelColumn, value)
        End Set
    End Property

    Public Property Caption() As String
        Get
            Return FENSALIXDataTypeConverter.Convert(Of String)(Me.GetItemData(Me.Table.CaptionColumn))
        End Get
        Set(ByVal value As String)
            Call FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.CaptionColumn, value)
        End Set
    End Property

    Public Property CountOfColumns() As System.Nullable(Of Integer)
        Get
            Return FENSALIXDataTypeConverter.Convert(Of System.Nullable(Of Integer))(Me.GetItemData(Me.Table.CountOfColumnsColumn))
        End Get
        Set(ByVal value As System.Nullable(Of Integer))
            Call FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.CountOfColumnsColumn, value)
        End Set
    End Property

    Public Property CountOfPrimaryKeyColumns() As System.Nullable(Of Integer)
        Get
            Return FENSALIXDataTypeConverter.Convert(Of System.Nullable(Of Integer))(Me.GetItemData(Me.Table.CountOfPrimaryKeyColumnsColumn))
        End Get
        Set(ByVal value As System.Nullable(Of Integer))
            Call FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.CountOfPrimaryKeyColumnsColumn, value)
        End Set
    End Property

    Public Property CreatedBy() As String
        Get
            Return FENSALIXDataTypeConverter.Convert(Of String)(Me.GetItemData(Me.Table.CreatedByColumn))
        End Get
        Set(ByVal value As String)
            Call FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.CreatedByColumn, value)
        End Set
    End Property

    Public Property CreatedDate() As System.Nullable(Of Date)
        Get
            Return FENSALIXDataTypeConverter.Convert(Of System.Nullable(Of Date))(Me.GetItemData(Me.Table.CreatedDateColumn))
        End Get
        Set(ByVal value As System.Nullable(Of Date))
            Call FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.CreatedDateColumn, value)
        End Set
    End Property

    Public Property DailySnapshot() As System.Nullable(Of Boolean)
        Get
            Return FENSALIXDataTypeConverter.Convert(Of System.Nullable(Of Boolean))(Me.GetItemData(Me.Table.DailySnapshotColumn))
        End Get
        Set(ByVal value As System.Nullable(Of Boolean))
            Call FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.DailySnapshotColumn, value)
        End Set
    End Property

    Public Property DatabaseName() As String
        Get
            Return FENSALIXDataTypeConverter.Convert(Of String)(Me.GetItemData(Me.Table.DatabaseNameColumn))
        End Get
        Set(ByVal value As String)
            Call FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.DatabaseNameColumn, value)
        End Set
    End Property

    Public Property DataSourceAvailability() As System.Nullable(Of DataToUse)
        Get
            Return FENSALIXDataTypeConverter.Convert(Of System.Nullable(Of DataToUse))(Me.GetItemData(Me.Table.DataSourceAvailabilityColumn))
        End Get
        Set(ByVal value As System.Nullable(Of DataToUse))
            Call FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.DataSourceAvailabilityColumn, value)
        End Set
    End Property

    Public Property DataSourceID() As System.Nullable(Of System.Guid)
        Get
            Return FENSALIXDataTypeConverter.Convert(Of System.Nullable(Of System.Guid))(Me.GetItemData(Me.Table.DataSourceIDColumn))
        End Get
        Set(ByVal value As System.Nullable(Of System.Guid))
            Call FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.DataSourceIDColumn, value)
        End Set
    End Property

    Public Property DataSourceName() As String
        Get
            Return FENSALIXDataTypeConverter.Convert(Of String)(Me.GetItemData(Me.Table.DataSourceNameColumn))
        End Get
        Set(ByVal value As String)
            Call FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.DataSourceNameColumn, value)
        End Set
    End Property

    Public Property DataSourceObjectType() As System.Nullable(Of DataSourceObjectType)
        Get
            Return FENSALIXDataTypeConverter.Convert(Of System.Nullable(Of DataSourceObjectType))(Me.GetItemData(Me.Table.DataSourceObjectTypeColumn))
        End Get
        Set(ByVal value As System.Nullable(Of DataSourceObjectType))
            Call FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.DataSourceObjectTypeColumn, value)
        End Set
    End Property

    Public Property DataSourceOptionsCaption() As String
        Get
            Return FENSALIXDataTypeConverter.Convert(Of String)(Me.GetItemData(Me.Table.DataSourceOptionsCaptionColumn))
        End Get
        Set(ByVal value As String)
            Call FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.DataSourceOptionsCaptionColumn, value)
        End Set
    End Property

    Public Property DataSourceOptionsDataSourceAvailability() As System.Nullable(Of DataToUse)
        Get
            Return FENSALIXDataTypeConverter.Convert(Of System.Nullable(Of DataToUse))(Me.GetItemData(Me.Table.DataSourceOptionsDataSourceAvailabilityColumn))
        End Get
        Set(ByVal value As System.Nullable(Of DataToUse))
            Call FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.DataSourceOptionsDataSourceAvailabilityColumn, value)
        End Set
    End Property

    Public Property DataSourceTotalListCount() As System.Nullable(Of Integer)
        Get
            Return FENSALIXDataTypeConverter.Convert(Of System.Nullable(Of Integer))(Me.GetItemData(Me.Table.DataSourceTotalListCountColumn))
        End Get
        Set(ByVal value As System.Nullable(Of Integer))
            Call FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.DataSourceTotalListCountColumn, value)
        End Set
    End Property

    Public Property DataSourceTotalMessageCount() As System.Nullable(Of Integer)
        Get
            Return FENSALIXDataTypeConverter.Convert(Of System.Nullable(Of Integer))(Me.GetItemData(Me.Table.DataSourceTotalMessageCountColumn))
        End Get
        Set(ByVal value As System.Nullable(Of Integer))
            Call FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.DataSourceTotalMessageCountColumn, value)
        End Set
    End Property

    Public Property DataSourceTotalNoteCount() As System.Nullable(Of Integer)
        Get
            Return FENSALIXDataTypeConverter.Convert(Of System.Nullable(Of Integer))(Me.GetItemData(Me.Table.DataSourceTotalNoteCountColumn))
        End Get
        Set(ByVal value As System.Nullable(Of Integer))
            Call FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.DataSourceTotalNoteCountColumn, value)
        End Set
    End Property

    Public Property DataSourceTotalReportCount() As System.Nullable(Of Integer)
        Get
            Return FENSALIXDataTypeConverter.Convert(Of System.Nullable(Of Integer))(Me.GetItemData(Me.Table.DataSourceTotalReportCountColumn))
        End Get
        Set(ByVal value As System.Nullable(Of Integer))
            Call FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.DataSourceTotalReportCountColumn, value)
        End Set
    End Property

    Public Property DataSourceTotalValidationRuleCount() As System.Nullable(Of Integer)
        Get
            Return FENSALIXDataTypeConverter.Convert(Of System.Nullable(Of Integer))(Me.GetItemData(Me.Table.DataSourceTotalValidationRuleCountColumn))
        End Get
        Set(ByVal value As System.Nullable(Of Integer))
            Call FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.DataSourceTotalValidationRuleCountColumn, value)
        End Set
    End Property

    Public Property DescriptiveText() As String
        Get
            Return FENSALIXDataTypeConverter.Convert(Of String)(Me.GetItemData(Me.Table.DescriptiveTextColumn))
        End Get
        Set(ByVal value As String)
            Call FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.DescriptiveTextColumn, value)
        End Set
    End Property

    Public Property EstimatedRowCount() As System.Nullable(Of Integer)
        Get
            Return FENSALIXDataTypeConverter.Convert(Of System.Nullable(Of Integer))(Me.GetItemData(Me.Table.EstimatedRowCountColumn))
        End Get
        Set(ByVal value As System.Nullable(Of Integer))
            Call FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.EstimatedRowCountColumn, value)
        End Set
    End Property

    Public Property FeatureFlag() As String
        Get
            Return FENSALIXDataTypeConverter.Convert(Of String)(Me.GetItemData(Me.Table.FeatureFlagColumn))
        End Get
        Set(ByVal value As String)
            Call FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.FeatureFlagColumn, value)
        End Set
    End Property

    Public Property ImportStoredProcedureName_AfterSave() As String
        Get
            Return FENSALIXDataTypeConverter.Convert(Of String)(Me.GetItemData(Me.Table.ImportStoredProcedureName_AfterSaveColumn))
        End Get
        Set(ByVal value As String)
            Call FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.ImportStoredProcedureName_AfterSaveColumn, value)
        End Set
    End Property

    Public Property ImportStoredProcedureName_Save() As String
        Get
            Return FENSALIXDataTypeConverter.Convert(Of String)(Me.GetItemData(Me.Table.ImportStoredProcedureName_SaveColumn))
        End Get
        Set(ByVal value As String)
            Call FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.ImportStoredProcedureName_SaveColumn, value)
        End Set
    End Property

    Public Property ImportStoredProcedureName_Validate() As String
        Get
            Return FENSALIXDataTypeConverter.Convert(Of String)(Me.GetItemData(Me.Table.ImportStoredProcedureName_ValidateColumn))
        End Get
        Set(ByVal value As String)
            Call FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.ImportStoredProcedureName_ValidateColumn, value)
        End Set
    End Property

    Public Property IncludeInHelp() As System.Nullable(Of Boolean)
        Get
            Return FENSALIXDataTypeConverter.Convert(Of System.Nullable(Of Boolean))(Me.GetItemData(Me.Table.IncludeInHelpColumn))
        End Get
        Set(ByVal value As System.Nullable(Of Boolean))
            Call FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.IncludeInHelpColumn, value)
        End Set
    End Property

    Public Property IsAvailableForImports() As System.Nullable(Of Boolean)
        Get
            Return FENSALIXDataTypeConverter.Convert(Of System.Nullable(Of Boolean))(Me.GetItemData(Me.Table.IsAvailableForImportsColumn))
        End Get
        Set(ByVal value As System.Nullable(Of Boolean))
            Call FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.IsAvailableForImportsColumn, value)
        End Set
    End Property

    Public Property IsAvailableForMessages() As System.Nullable(Of Boolean)
        Get
            Return FENSALIXDataTypeConverter.Convert(Of System.Nullable(Of Boolean))(Me.GetItemData(Me.Table.IsAvailableForMessagesColumn))
        End Get
        Set(ByVal value As System.Nullable(Of Boolean))
            Call FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.IsAvailableForMessagesColumn, value)
        End Set
    End Property

    Public Property IsAvailableForReports() As System.Nullable(Of Boolean)
        Get
            Return FENSALIXDataTypeConverter.Convert(Of System.Nullable(Of Boolean))(Me.GetItemData(Me.Table.IsAvailableForReportsColumn))
        End Get
        Set(ByVal value As System.Nullable(Of Boolean))
            Call FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.IsAvailableForReportsColumn, value)
        End Set
    End Property

    Public Property IsAvailableForTriggering() As System.Nullable(Of Boolean)
        Get
            Return FENSALIXDataTypeConverter.Convert(Of System.Nullable(Of Boolean))(Me.GetItemData(Me.Table.IsAvailableForTriggeringColumn))
        End Get
        Set(ByVal value As System.Nullable(Of Boolean))
            Call FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.IsAvailableForTriggeringColumn, value)
        End Set
    End Property

    Public Property IsAzureADTeam() As System.Nullable(Of Boolean)
        Get
            Return FENSALIXDataTypeConverter.Convert(Of System.Nullable(Of Boolean))(Me.GetItemData(Me.Table.IsAzureADTeamColumn))
        End Get
        Set(ByVal value As System.Nullable(Of Boolean))
            Call FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.IsAzureADTeamColumn, value)
        End Set
    End Property

    Public Property IsFixed() As System.Nullable(Of Boolean)
        Get
            Return FENSALIXDataTypeConverter.Convert(Of System.Nullable(Of Boolean))(Me.GetItemData(Me.Table.IsFixedColumn))
        End Get
        Set(ByVal value As System.Nullable(Of Boolean))
            Call FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.IsFixedColumn, value)
        End Set
    End Property

    Public Property IsPerson() As System.Nullable(Of Boolean)
        Get
            Return FENSALIXDataTypeConverter.Convert(Of System.Nullable(Of Boolean))(Me.GetItemData(Me.Table.IsPersonColumn))
        End Get
        Set(ByVal value As System.Nullable(Of Boolean))
            Call FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.IsPersonColumn, value)
        End Set
    End Property

    Public Property IsSimpleLookup() As System.Nullable(Of Boolean)
        Get
            Return FENSALIXDataTypeConverter.Convert(Of System.Nullable(Of Boolean))(Me.GetItemData(Me.Table.IsSimpleLookupColumn))
        End Get
        Set(ByVal value As System.Nullable(Of Boolean))
            Call FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.IsSimpleLookupColumn, value)
        End Set
    End Property

    Public Property IsTempTable() As System.Nullable(Of Boolean)
        Get
            Return FENSALIXDataTypeConverter.Convert(Of System.Nullable(Of Boolean))(Me.GetItemData(Me.Table.IsTempTableColumn))
        End Get
        Set(ByVal value As System.Nullable(Of Boolean))
            Call FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.IsTempTableColumn, value)
        End Set
    End Property

    Public Property LastModifiedBy() As String
        Get
            Return FENSALIXDataTypeConverter.Convert(Of String)(Me.GetItemData(Me.Table.LastModifiedByColumn))
        End Get
        Set(ByVal value As String)
            Call FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.LastModifiedByColumn, value)
        End Set
    End Property

    Public Property LastModifiedDate() As System.Nullable(Of Date)
        Get
            Return FENSALIXDataTypeConverter.Convert(Of System.Nullable(Of Date))(Me.GetItemData(Me.Table.LastModifiedDateColumn))
        End Get
        Set(ByVal value As System.Nullable(Of Date))
            Call FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.LastModifiedDateColumn, value)
        End Set
    End Property

    Public Property LastSnapshotTime() As System.Nullable(Of Date)
        Get
            Return FENSALIXDataTypeConverter.Convert(Of System.Nullable(Of Date))(Me.GetItemData(Me.Table.LastSnapshotTimeColumn))
        End Get
        Set(ByVal value As System.Nullable(Of Date))
            Call FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.LastSnapshotTimeColumn, value)
        End Set
    End Property

    Public Property MicroService() As String
        Get
            Return FENSALIXDataTypeConverter.Convert(Of String)(Me.GetItemData(Me.Table.MicroServiceColumn))
        End Get
        Set(ByVal value As String)
            Call FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.MicroServiceColumn, value)
        End Set
    End Property

    Public Property MonthlySnapshot() As System.Nullable(Of Boolean)
        Get
            Return FENSALIXDataTypeConverter.Convert(Of System.Nullable(Of Boolean))(Me.GetItemData(Me.Table.MonthlySnapshotColumn))
        End Get
        Set(ByVal value As System.Nullable(Of Boolean))
            Call FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.MonthlySnapshotColumn, value)
        End Set
    End Property

    Public Property OLEDBFilePath() As String
        Get
            Return FENSALIXDataTypeConverter.Convert(Of String)(Me.GetItemData(Me.Table.OLEDBFilePathColumn))
        End Get
        Set(ByVal value As String)
            Call FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.OLEDBFilePathColumn, value)
        End Set
    End Property

    Public Property OLEDBPassword() As String
        Get
            Return FENSALIXDataTypeConverter.Convert(Of String)(Me.GetItemData(Me.Table.OLEDBPasswordColumn))
        End Get
        Set(ByVal value As String)
            Call FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.OLEDBPasswordColumn, value)
        End Set
    End Property

    Public Property OverriddenCaption() As String
        Get
            Return FENSALIXDataTypeConverter.Convert(Of String)(Me.GetItemData(Me.Table.OverriddenCaptionColumn))
        End Get
        Set(ByVal value As String)
            Call FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.OverriddenCaptionColumn, value)
        End Set
    End Property

    Public Property OverriddenDataSourceAvailability() As System.Nullable(Of DataToUse)
        Get
            Return FENSALIXDataTypeConverter.Convert(Of System.Nullable(Of DataToUse))(Me.GetItemData(Me.Table.OverriddenDataSourceAvailabilityColumn))
        End Get
        Set(ByVal value As System.Nullable(Of DataToUse))
            Call FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.OverriddenDataSourceAvailabilityColumn, value)
        End Set
    End Property

    Public Property OverriddenDescriptiveText() As String
        Get
            Return FENSALIXDataTypeConverter.Convert(Of String)(Me.GetItemData(Me.Table.OverriddenDescriptiveTextColumn))
        End Get
        Set(ByVal value As String)
            Call FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.OverriddenDescriptiveTextColumn, value)
        End Set
    End Property

    Public Property SnapshotDBObjectName() As String
        Get
            Return FENSALIXDataTypeConverter.Convert(Of String)(Me.GetItemData(Me.Table.SnapshotDBObjectNameColumn))
        End Get
        Set(ByVal value As String)
            Call FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.SnapshotDBObjectNameColumn, value)
        End Set
    End Property

    Public Property SnapshotDuration() As System.Nullable(Of Decimal)
        Get
            Return FENSALIXDataTypeConverter.Convert(Of System.Nullable(Of Decimal))(Me.GetItemData(Me.Table.SnapshotDurationColumn))
        End Get
        Set(ByVal value As System.Nullable(Of Decimal))
            Call FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.SnapshotDurationColumn, value)
        End Set
    End Property

    Public Property SnapshotFrequencyID() As System.Nullable(Of SnapshotFrequency)
        Get
            Return FENSALIXDataTypeConverter.Convert(Of System.Nullable(Of SnapshotFrequency))(Me.GetItemData(Me.Table.SnapshotFrequencyIDColumn))
        End Get
        Set(ByVal value As System.Nullable(Of SnapshotFrequency))
            Call FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.SnapshotFrequencyIDColumn, value)
        End Set
    End Property

    Public Property SnapshotSize() As System.Nullable(Of Integer)
        Get
            Return FENSALIXDataTypeConverter.Convert(Of System.Nullable(Of Integer))(Me.GetItemData(Me.Table.SnapshotSizeColumn))
        End Get
        Set(ByVal value As System.Nullable(Of Integer))
            Call FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.SnapshotSizeColumn, value)
        End Set
    End Property

    Public Property SnapshotStatusMessage() As String
        Get
            Return FENSALIXDataTypeConverter.Convert(Of String)(Me.GetItemData(Me.Table.SnapshotStatusMessageColumn))
        End Get
        Set(ByVal value As String)
            Call FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.SnapshotStatusMessageColumn, value)
        End Set
    End Property

    Public Property SnapshotStoredProcedureName() As String
        Get
            Return FENSALIXDataTypeConverter.Convert(Of String)(Me.GetItemData(Me.Table.SnapshotStoredProcedureNameColumn))
        End Get
        Set(ByVal value As String)
            Call FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.SnapshotStoredProcedureNameColumn, value)
        End Set
    End Property

    Public Property SQLText() As String
        Get
            Return FENSALIXDataTypeConverter.Convert(Of String)(Me.GetItemData(Me.Table.SQLTextColumn))
        End Get
        Set(ByVal value As String)
            Call FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.SQLTextColumn, value)
        End Set
    End Property

    Public Property SQLTextMySQL() As String
        Get
            Return FENSALIXDataTypeConverter.Convert(Of String)(Me.GetItemData(Me.Table.SQLTextMySQLColumn))
        End Get
        Set(ByVal value As String)
            Call FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.SQLTextMySQLColumn, value)
        End Set
    End Property

    Public Property SupportsLists() As System.Nullable(Of Boolean)
        Get
            Return FENSALIXDataTypeConverter.Convert(Of System.Nullable(Of Boolean))(Me.GetItemData(Me.Table.SupportsListsColumn))
        End Get
        Set(ByVal value As System.Nullable(Of Boolean))
            Call FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.SupportsListsColumn, value)
        End Set
    End Property

    Public Property SupportsNotes() As System.Nullable(Of Boolean)
        Get
            Return FENSALIXDataTypeConverter.Convert(Of System.Nullable(Of Boolean))(Me.GetItemData(Me.Table.SupportsNotesColumn))
        End Get
        Set(ByVal value As System.Nullable(Of Boolean))
            Call FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.SupportsNotesColumn, value)
        End Set
    End Property

    Public Property SyncType() As System.Nullable(Of SyncType)
        Get
            Return FENSALIXDataTypeConverter.Convert(Of System.Nullable(Of SyncType))(Me.GetItemData(Me.Table.SyncTypeColumn))
        End Get
        Set(ByVal value As System.Nullable(Of SyncType))
            Call FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.SyncTypeColumn, value)
        End Set
    End Property

    Public Property WarningWillBeRemoved() As System.Nullable(Of Boolean)
        Get
            Return FENSALIXDataTypeConverter.Convert(Of System.Nullable(Of Boolean))(Me.GetItemData(Me.Table.WarningWillBeRemovedColumn))
        End Get
        Set(ByVal value As System.Nullable(Of Boolean))
            Call FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.WarningWillBeRemovedColumn, value)
        End Set
    End Property

    Public Property WasSnapshotCompleted() As System.Nullable(Of Boolean)
        Get
            Return FENSALIXDataTypeConverter.Convert(Of System.Nullable(Of Boolean))(Me.GetItemData(Me.Table.WasSnapshotCompletedColumn))
        End Get
        Set(ByVal value As System.Nullable(Of Boolean))
            Call FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.WasSnapshotCompletedColumn, value)
        End Set
    End Property

    Public Property WeeklySnapshot() As System.Nullable(Of Boolean)
        Get
            Return FENSALIXDataTypeConverter.Convert(Of System.Nullable(Of Boolean))(Me.GetItemData(Me.Table.WeeklySnapshotColumn))
        End Get
        Set(ByVal value As System.Nullable(Of Boolean))
            Call FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.WeeklySnapshotColumn, value)
        End Set
    End Property
End Class
#End Region
