' Declares enumerations for data sources and their connections: test status, where filtering runs,
' source object kind, fixed or non-fixed data, offline or online use, join and sort options, code
' overwriting, sync direction, timeout classes, version-check depth, service state and screen
' kinds. Most are Integer-backed; TableJoinOption, SortDirection and ServiceStatus are
' Byte-backed.
Option Strict On
Option Explicit On

#Region "Enum DBConnectionStatus"
Public Enum DBConnectionStatus
    Untested = 0
    Invalid
    Valid
End Enum
#End Region

#Region "Enum DataFilteringType"
Public Enum DataFilteringType
    ADO_NET_InMemory = 1
    SQLServer_Database
End Enum
#End Region

#Region "Enum DataSourceObjectType"
''' <summary>
''' Standard is 1, so StoredProcedure is 5.
''' </summary>
Public Enum DataSourceObjectType
    Standard = 1
    SQLText
    Access
    Excel
    StoredProcedure
End Enum
#End Region

#Region "Enum DataSourceType"
Public Enum DataSourceType
    Fixed = 0
    NonFixed
    FixedAndNonFixed
End Enum
#End Region

#Region "Enum DataToUse"
Public Enum DataToUse
    OfflineOnly = 0
    OnlineOnly
    OfflineOrOnline
End Enum
#End Region

#Region "Enum TableJoinOption"
Public Enum TableJoinOption As Byte
    InnerJoin = 0
    LeftJoin
End Enum
#End Region

#Region "Enum SortDirection"
Public Enum SortDirection As Byte
    Ascending = 0
    Descending
End Enum
#End Region

#Region "Enum OverwriteExistingCode"
Public Enum OverwriteExistingCode
    Never = 0
    WhenChanged
    Always
End Enum
#End Region

#Region "Enum SyncType"
Public Enum SyncType
    FromHereToThere = 0
    FromThereToHere
End Enum
#End Region

#Region "Enum TimeOutType"
Public Enum TimeOutType
    ShortOperations = 0
    Reports
    LongOperations
End Enum
#End Region

#Region "Enum VersionCheckLevel"
''' <summary>
''' Values run from None = 0 to MajorMinorAndRevisionVersion = 3, rising with the number of version
''' parts named.
''' </summary>
Public Enum VersionCheckLevel
    None = 0
    MajorVersion
    MajorAndMinorVersion
    MajorMinorAndRevisionVersion
End Enum
#End Region

#Region "Enum ServiceStatus"
Public Enum ServiceStatus As Byte
    Running = 0
    Stopped
End Enum
#End Region

#Region "Enum ScreenType"
Public Enum ScreenType
    DetailsForm = 0
    ListForm
    Wizard
    Form
    WebPage
End Enum
#End Region
