' Declares enumerations for login auditing, audit detail level, audit trail for added records,
' filter operators, string pattern matching, comparison method and report layout.
#Region "LoginAuditMode"
Public Enum LoginAuditMode
    Off = 0
    FailuresOnly = 1
    ''' <summary>
    ''' LogAllLogins follows FailuresOnly = 1, so it is 2.
    ''' </summary>
    LogAllLogins
End Enum
#End Region

#Region "FullAuditDetails"
Public Enum FullAuditDetails
    No
    Yes
    Auto
End Enum
#End Region

#Region "RecordAuditTrailForAddedRecords"
Public Enum RecordAuditTrailForAddedRecords
    Never
    WhereNoCreatedByFields
    Always
End Enum
#End Region

#Region "Enum FilterOperator"
''' <summary>
''' Byte-backed with no explicit values, so OperatorEquals is 0, OperatorNone 15 and
''' OperatorNotEqualsAllowBlank, the last, 17.
''' </summary>
Public Enum FilterOperator As Byte
    OperatorEquals
    OperatorNotEquals
    OperatorLike
    OperatorNotLike
    OperatorGreaterThan
    OperatorGreaterThanOrEquals
    OperatorLessThan
    OperatorLessThanOrEquals
    OperatorInList
    OperatorNotInList
    OperatorIsBlank
    OperatorNotIsBlank
    OperatorExists
    OperatorNotExists
    OperatorSearchFor
    OperatorNone
    OperatorBetween
    OperatorNotEqualsAllowBlank
End Enum
#End Region

#Region "Enum StringPatternType"
''' <summary>
''' MatchExact follows MatchWildcard = 1, so it is 2.
''' </summary>
Public Enum StringPatternType
    MatchRegEx = 0
    MatchWildcard = 1
    MatchExact
End Enum
#End Region

#Region "Enum ComparisonMethod"
Public Enum ComparisonMethod
    Contains = 0
    StartsWith
End Enum
#End Region

#Region "Enum ReportLayoutOption"
Public Enum ReportLayoutOption As Byte
    AutomaticLayout = 0
    CustomLayout
End Enum
#End Region
