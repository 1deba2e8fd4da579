' Declares enumerations for cache level, task alert level and task priority; TaskPriority starts
' at High = 1, so Low is 3.
Option Strict On
Option Explicit On

#Region "Enum CacheLevel"
Public Enum CacheLevel As Byte
    Never = 0
    OnlyEmptyResults
    Always
    ShortDurationOnly
End Enum
#End Region

#Region "TaskAlertLevel Enumration"
Public Enum TaskAlertLevel
    Never = 0
    OnlyErrors
    ErrorsOrWarnings
    Always
End Enum
#End Region

#Region "TaskPriority Enumration"
Public Enum TaskPriority
    High = 1
    Medium
    Low
End Enum
#End Region
