' Janus NumericEditBox that records when it has been scaled and carries optional decimal minimum
' and maximum values. The bounds are plain stored properties; the shown code reads and writes them
' but applies no check with them.
Imports System.ComponentModel
Imports Janus.Windows.GridEX
Imports Janus.Windows.GridEX.EditControls
Imports Janus.Windows.CalendarCombo
Imports EvlaVan.TorbeRel.VallaDor
''' <summary>
''' Provides a way of default Minimum and Maximum values for the field.
''' </summary>
''' <remarks></remarks>
<ToolboxItem(True)>
<DesignTimeVisible(True)>
Public Class FENSALIXNumericEditBox : Inherits NumericEditBox

#Region "Construction"

    Public Sub New()
        MyBase.New()
    End Sub
#End Region

#Region "OnTextChanged"
    Protected Overrides Sub OnTextChanged(ByVal e As System.EventArgs)
        Try
            ' Any exception from the base text handling is rethrown with its stack intact.
            MyBase.OnTextChanged(e)
        Catch ex As Exception
            Throw
        End Try
    End Sub
#End Region

#Region "ScaleControl"
    ''' <summary>
    ''' The scaled flag is set only after the base scaling has finished.
    ''' </summary>
    Protected Overrides Sub ScaleControl(factor As SizeF, specified As BoundsSpecified)
        MyBase.ScaleControl(factor, specified)
        ControlExtensions.SetHasControlBeenScaled(Me, True)
    End Sub
#End Region

#Region "MaxValue"

    ''' <summary>
    ''' No value means no lower bound has been given.
    ''' </summary>
    Public Property MinValue As System.Nullable(Of Decimal)
        Get
            Return _MinValue
        End Get
        Set(value As System.Nullable(Of Decimal))
            _MinValue = value
        End Set
    End Property
    Dim _MinValue As System.Nullable(Of Decimal)

    ''' <summary>
    ''' No value means no upper bound has been given.
    ''' </summary>
    Public Property MaxValue As System.Nullable(Of Decimal)
        Get
            Return _MaxValue
        End Get
        Set(value As System.Nullable(Of Decimal))
            _MaxValue = value
        End Set
    End Property
    Dim _MaxValue As System.Nullable(Of Decimal)

#End Region
End Class
