' Enums that the files use but that were not among them, written from their callers.
' Where a caller stores or compares a value as a number, that value is kept; where callers
' name one value in several ways, the extra names stand for the same value.

#Region "Enum AggregateFunction"
''' <summary>
''' 0 is the grouping (not aggregated) column; the IDs are stored as Byte.
''' </summary>
Public Enum AggregateFunction As Byte
    None = 0
    GroupBy = None
    Group = None
    GroupByText = None
    AsDimension = None
    [Default] = None
    Sum = 1
    Average = 2
    Minimum = 3
    Min = Minimum
    Maximum = 4
    Max = Maximum
    Count = 5
    RowCount = Count
    StandardDeviation = 6
    StdDev = StandardDeviation
    StdDeviation = StandardDeviation
    CountDistinct = 7
    Custom = 8
    Pivot = 9
    EmptyColumn = 10
    CustomSQL = 11
    SQLExpression = CustomSQL
    Percentage = 12
    Concatenate = 13
    ConcatenateUniqueValues = 14
    CheckBox = 15
    Measure_Of_Time_Difference = 16
    SumValueOf_Distinct_Column = 17
    DistinctListToClient = 18
    UnsetOrInvalid = 255
    NotSet = UnsetOrInvalid
End Enum
#End Region

#Region "Enum ColumnAggregationType"
''' <summary>
''' Compared with the same Byte as AggregateFunction: the plain column value.
''' </summary>
Public Enum ColumnAggregationType As Byte
    ColumnName = AggregateFunction.None
End Enum
#End Region

#Region "Enum AutoBoolean"
Public Enum AutoBoolean
    Auto = 0
    Automatic = Auto
    _Default = Auto
    UseDefault = Auto
    [True] = 1
    _1_True = [True]
    _True = [True]
    Yes = [True]
    TrueValue = [True]
    [False] = 2
    _2_False = [False]
    No = [False]
    FalseValue = [False]
    Never = [False]
End Enum
#End Region

#Region "Enum AssemblyType"
''' <summary>
''' Tags loaded assemblies so that a type is first looked for in assemblies of the asked kind.
''' </summary>
Public Enum AssemblyType
    Unspecified = 0
    Any = Unspecified
    Business = 1
    BusinessLogic = Business
    Classes = Business
    DSXSD = Business
    Common = 2
    WinUI = 3
    UserInterface = WinUI
    BrivaBex = WinUI
    This = WinUI
    WindowsService = 4
    EnvelopeProvider = 5
End Enum
#End Region

#Region "Enum AzureADObjectType"
Public Enum AzureADObjectType
    Teams = 1
    Team = Teams
    Channel = 2
    Team_Channel = Channel
    TeamOwner = 3
    Team_Owner = TeamOwner
    Owner = TeamOwner
    ChannelOwner = 4
    Channel_Owner = ChannelOwner
    ChannelMember = 5
    Channel_Member = ChannelMember
    Member = ChannelMember
    User = ChannelMember
    Tab = 6
    TeamsTemplate = 7
End Enum
#End Region

#Region "Enum AzureADSendingStatus"
''' <summary>
''' Stored as a number; a pending message is written as 0.
''' </summary>
Public Enum AzureADSendingStatus
    Pending = 0
    None = Pending
    SentSuccessfully = 1
    Sent = SentSuccessfully
    Complete = SentSuccessfully
    Failed = 2
    FailedSending = Failed
    Expired = 3
    SentButExpired = 4
End Enum
#End Region

#Region "Enum AzureADProcessingStatus"
Public Enum AzureADProcessingStatus
    NoChange = 0
    Added = 1
    Updated = 2
    Deleted = 3
    ScheduleResend = 4
End Enum
#End Region

#Region "Enum AuditTrailChangeType"
''' <summary>
''' Stored in the audit trail; a delete is 3.
''' </summary>
Public Enum AuditTrailChangeType
    Insert = 1
    Update = 2
    Delete = 3
    Deleted = Delete
    Overwritten = 4
    Verify = 5
End Enum
#End Region

#Region "Enum AuditTrailLevel"
Public Enum AuditTrailLevel
    NoData = 0
    AuditTrailOnly = 1
    AuditTrailAndActionLog = 2
End Enum
#End Region

#Region "Enum AllowPermissions"
Public Enum AllowPermissions
    None = 0
    User = 1
    SiteManager = 2
    Selected = 3
    ViewEdit = 4
End Enum
#End Region

#Region "Enum BulkSQLTemplateType"
Public Enum BulkSQLTemplateType
    Insert = 0
    InsertUpdate = 1
End Enum
#End Region

#Region "Enum ByteArrayFieldType"
Public Enum ByteArrayFieldType
    Other = 0
    Image = 1
    File = 2
End Enum
#End Region

#Region "Enum AllowedTenantDataStorageType"
''' <summary>
''' Stored as Byte; 0 or no value count as AllTypes.
''' </summary>
Public Enum AllowedTenantDataStorageType As Byte
    AllTypes = 1
End Enum
#End Region

#Region "Enum AlertDisplayMode"
''' <summary>
''' Read as an Integer from the NotesContextPanel setting.
''' </summary>
Public Enum AlertDisplayMode
    PopupShowFullTextOfNotes = 0
    SingleDialogPopup = 1
    ShowMessageOnly = 2
    ShowInNotesPanelOnly = 3
    NeverShowPopup = 4
End Enum
#End Region

#Region "Enum CCCHelpContextLevel"
''' <summary>
''' How a help topic shows in the context panel; new topics are Medium.
''' </summary>
Public Enum CCCHelpContextLevel
    [Default] = 0
    Medium = 1
    Child = 2
    Developer = 3
End Enum
#End Region

#Region "Enum AvailableColumnPermissionMode"
''' <summary>
''' Which columns a column picker offers the current user: viewable ones, editable ones, or all.
''' </summary>
Public Enum AvailableColumnPermissionMode
    None = 0
    NoRestrictions = None
    ViewOnly = 1
    AllowViewableFields = ViewOnly
    EditOnly = 2
    AllowEditableFields = EditOnly
    Editable = EditOnly
    [ReadOnly] = 3
    [Default] = 4
    Normal = 5
    AllVisible = 6
    DataviewListMode = 7
    MustExistInSSRSAndCommon = 8
    NotMandatory = 9
    Resultant = 10
End Enum
#End Region

#Region "Enum ApplicationIdleState"
''' <summary>
''' Handed to each idle task: the first idle check after user activity, or a later one.
''' </summary>
Public Enum ApplicationIdleState
    Entering_Idle = 0
    Still_Idle = 1
End Enum
#End Region
