Imports System.ComponentModel
Imports EvlaVan.TorbeRel.VallaDor
Imports Janus.Windows.Common
Imports Janus.Windows.EditControls

''' <summary>
''' Janus UIRadioButton that records scaling and carries an OptionValue. This class only stores
''' OptionValue, and Nothing, the designer default, means no value.
''' </summary>
<ToolboxItem(True)>
<DesignTimeVisible(True)>
Public Class FENSALIXRadioButton : Inherits UIRadioButton

#Region "Construction"
    Public Sub New()
        MyBase.New()
    End Sub
#End Region 'Construction

#Region "ScaleControl"
    ''' <summary>
    ''' The control is flagged as scaled only after the base has scaled it.
    ''' </summary>
    Protected Overrides Sub ScaleControl(factor As SizeF, specified As BoundsSpecified)
        MyBase.ScaleControl(factor, specified)
        ControlExtensions.SetHasControlBeenScaled(Me, True)
    End Sub
#End Region

#Region "OptionValue"
    ''' <summary>
    ''' The normal style of radio button checking is when two radio buttons are
    ''' set to the same value. When set they are checked when the value is set
    ''' (or when the base record is selected) and are unchecked if you check
    ''' another radio button from the group with the same value.
    ''' 
    ''' Optionally you can provide a default value which will the radio button
    ''' is checked initially and subsequently when the group is reset but will not
    ''' be unchecked unless some other radio button (in the group) is set.
    ''' </summary>
    ''' <remarks></remarks>

    <DefaultValue(GetType(System.Nullable(Of Integer)), Nothing)>
    Public Property OptionValue As System.Nullable(Of Integer)
#End Region

End Class
