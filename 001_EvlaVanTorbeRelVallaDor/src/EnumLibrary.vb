' Declares a delegate for setting system values and many enumerations: task action, status,
' trigger, schedule, script and frequency units, view defaults, recent-record deletion,
' audit-trail use, SMS and email status, email service state, password algorithms, permission
' object kinds, report data and types, service kinds, operation outcomes and report controller
' actions. Start values differ, some at 1 and others at 0, so a zero value names a member in some
' types and none in others.
Option Strict On
Option Explicit On



#Region "Enum SetSystemValuesHandler"
''' <summary>
''' This is a delegate, not an enum. The handler receives a TorbeRelValuesEventArgs.
''' </summary>
Public Delegate Sub SetSystemValuesHandler(ByVal e As TorbeRelValuesEventArgs)
#End Region

#Region "Enum TaskActionType"
Public Enum TaskActionType
    Report = 1
    Message = 2
    Import = 3
    Script = 4
    ApplicationSpecificAction = 5
    FilteredBulkUpdate = 6
End Enum
#End Region

#Region "Enum TaskStatus"
''' <summary>
''' Running is 0, so a default-initialised TaskStatus reads as Running; Cancelling, the last, is 8.
''' </summary>
Public Enum TaskStatus
    Running = 0
    Pending
    Complete
    Errors
    Warnings
    Completing
    [Paused]
    [Resuming]
    [Cancelling]
End Enum
#End Region

#Region "Enum TaskTriggerType"
Public Enum TaskTriggerType
    Scheduled = 1
    DataSource
    ApplicationSpecificTrigger
    Manual
End Enum
#End Region

#Region "Enum TaskScheduleType"
Public Enum TaskScheduleType
    Weekly = 1
    Monthly
End Enum
#End Region

#Region "Enum TaskscriptType"
Public Enum TaskScriptType
    SQL = 1
    Shell
    PowerShell
End Enum
#End Region

#Region "Enum TaskScheduleFrequencyUnits"
Public Enum TaskScheduleFrequencyUnits
    Hours = 1
    Minutes
End Enum
#End Region

#Region "Enum DefaultViewSettingsOptions"
''' <summary>
''' Auto is 0, True 1 and False 2; True and False are bracketed because they are Visual Basic
''' keywords.
''' </summary>
Public Enum DefaultViewSettingsOptions
    Auto
    [True]
    [False]
End Enum
#End Region

#Region "Enum FENSALIXRecentRecordDeleteMethod"
Public Enum FENSALIXRecentRecordDeleteMethod
    Expired
    BasedOnDataRow
    BySystemUserID
End Enum
#End Region

#Region "Enum DBConnectionCanWriteAuditTrail"
Public Enum DBConnectionCanWriteAuditTrail
    ''' <summary>
    ''' Default is 0, so an unset field of this type reads as Default.
    ''' </summary>
    [Default]
    No
    Yes
End Enum
#End Region

#Region "Enum SMSMessageStatus"
''' <summary>
''' Same member names and values as EmailMessageStatus, Pending = 0 to Expired = 4, yet a separate
''' type, so moving a value between them needs a conversion.
''' </summary>
Public Enum SMSMessageStatus
    Pending
    SentSuccessfully
    Failed
    Resent
    [Expired]
End Enum
#End Region

#Region "Enum EmailMessageStatus"
Public Enum EmailMessageStatus
    Pending
    SentSuccessfully
    Failed
    Resent
    [Expired]
End Enum
#End Region

#Region "Enum EmailServiceAvailability"
Public Enum EmailServiceAvailability
    Disabled = 0
    EnabledOpStatNotUpdated
    EnabledPossibleIssue
    EnabledAndWorking
    EmailSendingPaused
End Enum
#End Region

#Region "Enum PasswordEncryptionAlgorithm"
Public Enum PasswordEncryptionAlgorithm
    None
    MD5
    APHS
    APHS2
End Enum
#End Region

#Region "Enum PermissionObjectType"
Public Enum PermissionObjectType
    Report
    Screen
    DataSource
    Message
    SharedList
    DataSourceColumn
    Tab
    Command
    Button
    WebPart
    WebPage
    ConfidentialNote
    Action
    Attachment
    API
End Enum
#End Region

#Region "ReportDataToUse"
Public Enum ReportDataToUse
    Offline = 0
    Online = 1
    OnlineOrOffline = 2
End Enum
#End Region

#Region "Enum ServiceType"
Public Enum ServiceType
    TasksAndScripts = 1
    Email
    SMS
    Envelope
    TeamsMessage
End Enum
#End Region

#Region "Enum OperationStatus"
''' <summary>
''' Failure is 0 and Success 2, so a zero byte reads as Failure, not Unknown.
''' </summary>
Public Enum OperationStatus As Byte
    Failure = 0
    Unknown
    Success
End Enum
#End Region

#Region "Enum ReportType"
Public Enum ReportType As Byte
    Standard = 1
    Aggregated
End Enum
#End Region

Public Enum ReportControllerActionsName
    ReportDataUsingView
    ReportDataGrandTotalsUsingView
    SubReportDataUsingView
End Enum
