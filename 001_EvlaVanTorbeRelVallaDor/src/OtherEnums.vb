' Declares enumerations for snapshot frequency and status, operational statistic status, log
' message types and jQuery UI effect names.
Option Strict On
Option Explicit On

Imports System.ComponentModel
Imports System.Web.SessionState


#Region "Enum Snapshot Frequency"
Public Enum SnapshotFrequency
    Manual = 0
    Daily
    Weekly
    Monthly
End Enum
#End Region

#Region "Enum SnapshotStatus"
Public Enum SnapshotStatus
    Pending = 0
    Processing
    Complete
    Failed
End Enum
#End Region

#Region "Enum OperationnalStatisticStatus"
Public Enum OperationalStatisticStatus
    OK = 0
    Warning = 1
    [Error] = 2
End Enum
#End Region

#Region "Enum LogMessageType"
''' <summary>
''' Error, Warning and Information take 1, 2 and 4, each a distinct bit; the type carries no Flags
''' attribute.
''' </summary>
Public Enum LogMessageType
    [Error] = 1
    [Warning] = 2
    [Information] = 4
End Enum
#End Region

#Region "Enum UIHelper.JqueryEffects"
''' <summary>
''' Each member carries a Description attribute holding its own name, readable through
''' System.ComponentModel; blind is 0 and transfer 14.
''' </summary>
Public Enum JqueryEffects
    <Description("blind")> blind = 0
    <Description("bounce")> bounce
    <Description("clip")> clip
    <Description("drop")> drop
    <Description("explode")> explode
    <Description("fade")> fade
    <Description("fold")> fold
    <Description("highlight")> highlight
    <Description("puff")> puff
    <Description("pulsate")> pulsate
    <Description("scale")> scale
    <Description("shake")> shake
    <Description("size")> size
    <Description("slide")> slide
    <Description("transfer")> transfer
End Enum
#End Region
