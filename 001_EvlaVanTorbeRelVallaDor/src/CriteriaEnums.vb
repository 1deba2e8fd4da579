' Declares the enumerations for criteria: type overrides, filter targets, picker kinds and the
' data type of a custom criterion.
Option Strict On
Option Explicit On

#Region "Enum CriteriaTypeOverride"
Public Enum CriteriaTypeOverride
    UseDefault = 0
    DataSourceLookup
    ValueListLookup
End Enum
#End Region

#Region "Enum CriteriaFilterTarget"
Public Enum CriteriaFilterTarget
    DataSource = 1
    Report
    Custom
End Enum
#End Region

#Region "Enum CriteriaType"
Public Enum CriteriaType
    Lookup = 0
    DatePicker
    TextPicker
    NumberPicker
    BooleanPicker
    SnapshotID
End Enum

''' <summary>
''' IntegerNumber is 0, so Text is 5 and Boolean 6.
''' </summary>
Public Enum CustomCriteriaDataType
    IntegerNumber = 0
    DecimalNumber
    [Date]
    [DateTime]
    DateTimeSeconds
[Text]
[Boolean]
End Enum

#End Region
