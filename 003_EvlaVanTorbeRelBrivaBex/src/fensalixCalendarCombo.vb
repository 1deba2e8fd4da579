' Extends the Janus CalendarCombo with two designer-visible settings: a field type, and a flag for
' columns stored as SQL Server time spans. After base scaling, the control also records that it
' has been scaled.
Imports Janus.Windows.CalendarCombo
Imports System.ComponentModel
Imports EvlaVan.TorbeRel.VallaDor

' /// <summary>
' /// Overriding the Janus CalendarCombo to add additional properties
' /// not normally available that we need for databinding etc.
' /// </summary>
<System.ComponentModel.DesignTimeVisible(True), System.ComponentModel.ToolboxItem(True)>
Public Class FENSALIXCalendarCombo
    Inherits CalendarCombo

    ''' <summary>
    ''' Backing field for ControlType. Its zero value matches the designer's DefaultValue of "0".
    ''' </summary>
    Private _ControlType As FENSALIXFieldType
    Private _IsTimespanDBColumn As Boolean

    Public Sub New()
        ' The timespan flag starts False, which matches its DefaultValue attribute, so the
        ' designer does not serialise it unless it is changed.
        IsTimespanDBColumn = False
    End Sub
    <System.ComponentModel.DefaultValue(GetType(FENSALIXFieldType), "0"), System.ComponentModel.Browsable(True), System.ComponentModel.Description("The control type is set at run time based on the type of column bound to if ControlTypeNotSpecified is selected.")>
    Public Property ControlType() As FENSALIXFieldType
        Get
            Return _ControlType
        End Get
        Set(value As FENSALIXFieldType)
            _ControlType = value
        End Set
    End Property
    <System.ComponentModel.DefaultValue(False), System.ComponentModel.Browsable(True), System.ComponentModel.Description("Returns True if the Column the data is stored in in the database is a SQL Server Timespan column")>
    Public Property IsTimespanDBColumn() As Boolean
        Get
            Return _IsTimespanDBColumn
        End Get
        Set(value As Boolean)
            _IsTimespanDBColumn = value
        End Set
    End Property
    Protected Overrides Sub ScaleControl(factor As SizeF, specified As BoundsSpecified)
        MyBase.ScaleControl(factor, specified)
        ' Scaling is marked as done only after the base control has finished scaling.
        Me.SetHasControlBeenScaled(True)
    End Sub
End Class
