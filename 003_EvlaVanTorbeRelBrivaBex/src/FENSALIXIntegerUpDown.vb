<System.ComponentModel.ToolboxItem(True)>
<System.ComponentModel.DesignTimeVisible(True)>
Public Class FENSALIXIntegerUpDown
    Inherits Janus.Windows.GridEX.EditControls.IntegerUpDown

    Public Sub New()
        MyBase.New()
        ' Opens the full Integer range so values are not clipped by the base limits.
        Me.Maximum = Integer.MaxValue
        Me.Minimum = Integer.MinValue
    End Sub

    ''' <summary>
    ''' Overriding this to catch the weird crash when user clicks right or left arrow keys.
    ''' </summary>
    ''' <remarks></remarks>
    Protected Overrides Sub OnTextChanged(ByVal e As System.EventArgs)
        ' Only ArgumentOutOfRangeException from the base is swallowed. Everything else is
        ' rethrown.
        Try
            MyBase.OnTextChanged(e)
        Catch ex As ArgumentOutOfRangeException
            'Note: Very bizarre, chatted with Janus and they wern't aware of it.
            'This is known as catch-and-ignore. Anywhere this pattern is used should be commented.
        Catch ex As Exception
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Override this in subclasses if you want to intercept the clicking of the up/Down buttons before processing
    ''' </summary>
    Public Overridable Sub OnBeforeUpDownClicked()
        If Me.Value = 0 Then
            Me.Value = 0
        End If
    End Sub

    ''' <summary>
    ''' Ensure we call our new 'on before up down clicked' sub before we process a click ...
    ''' </summary>
    ''' <remarks></remarks>
    Protected Overrides Sub UpButton()
        ' The hook runs before the base changes the value.
        Me.OnBeforeUpDownClicked()
        MyBase.UpButton()
    End Sub


    ''' <summary>
    ''' Ensure we call our new 'on before up down clicked' sub before we process a click ...
    ''' </summary>
    ''' <remarks></remarks>
    Protected Overrides Sub DownButton()
        Me.OnBeforeUpDownClicked()
        MyBase.DownButton()
    End Sub

    Protected Overrides Sub ScaleControl(factor As SizeF, specified As BoundsSpecified)
        MyBase.ScaleControl(factor, specified)
        Me.SetHasControlBeenScaled(True)
    End Sub

End Class
