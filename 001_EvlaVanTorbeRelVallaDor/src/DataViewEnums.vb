' Declares enumerations for data views: settings pages, view kinds, save scope, feature-usage
' kinds, search modes, import file layouts and sub-report placement.
Option Strict On
Option Explicit On

Imports System.Web.SessionState


''' <summary>
''' Every member has an explicit value, from Columns = 0 to DefaultTab = 5.
''' </summary>
Public Enum ViewSettingsPage
    Columns = 0
    Filter = 1
    Criteria = 2
    SortOrder = 3
    ConditionalFormatting = 4
    DefaultTab = 5
End Enum

Public Enum ViewType
    MainView = 0
    ConditionalFormattingFilter
    LinkedFilter
End Enum

Public Enum DataViewSaveOptions
    SaveForAllScreens = 1
    SaveForCurrentScreen
    SaveForBothAllAndCurrent
End Enum

Public Enum FeatureUsageType
    Report = 0
    Screen
    Message
    Application
    DataView
    [Export]
End Enum

Public Enum ViewSearchType
    NoSearch = 0
    BasicSearch
    AdvancedSearch
End Enum

''' <summary>
''' No explicit values, so SingleLine is 0 and MultipleTable 3.
''' </summary>
Public Enum ImportFileOrFormatType
    SingleLine
    MultipleLine
    SingleTable
    MultipleTable
End Enum

Public Enum SubReportLocation
    Container
    Linked
    DrillThrough
End Enum
