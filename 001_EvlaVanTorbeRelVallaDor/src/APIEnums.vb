' Declares the enumerations used to choose report data regions, formats, sources, render formats,
' link types and column-total modes; each is a set of named numbers with no behaviour.
Option Strict On
Option Explicit On

Imports System.ComponentModel

#Region "Enum RDLDataRegion"
Public Enum RDLDataRegion
    AllDataRegion = 1
    TableOnly
    ChartOnly
End Enum
#End Region

#Region "Enum ReportFormat"
''' <summary>
''' Byte-backed, counting up from Paper = 1, so Teams is 11.
''' </summary>
Public Enum ReportFormat As Byte
    Paper = 1
    Grid
    Chart
    Export
    Document
    SMS
    Email
    Notification
    ChartOnlyOrDashboard
    Envelope
Teams
End Enum
#End Region

#Region "ReportSource"
Public Enum ReportSource
    Standard = 1
    URL
    SQLReportServices
    Container
    Linked
    DashBoard
    Dialler
End Enum
#End Region

#Region "Enum RenderFormat"
Public Enum RenderFormat
    ''' <summary>
    ''' Starts at 0, so EXCELOPENXML is 4.
    ''' </summary>
    [PDF] = 0
    [Excel]
    [Image]
    [Word]
[EXCELOPENXML]
End Enum
#End Region

#Region "ReportLinkType"
Public Enum ReportLinkType
    NotLinked = 0
    LinkedDataSource
    LinkedReportAndDataSource
End Enum
#End Region

#Region "Enum ShowColumnTotalsMode"
Public Enum ShowColumnTotalsMode
    All = 0
    GrandTotalsOnly
    GroupTotalsOnly
End Enum
#End Region
