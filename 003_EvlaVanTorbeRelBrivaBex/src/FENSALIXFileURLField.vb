''' <summary>
''' Enables this URL field's find button only while the field holds a non-empty value, checked right
''' after the base class sets the button up.
''' </summary>
<System.ComponentModel.ToolboxItem(False)> Public Class FENSALIXFileURLField
    Inherits FENSALIXField

    Protected Overrides Sub SetupFindButton()
        MyBase.SetupFindButton()

        EnableFindButtonIfAppropriate()
    End Sub

    Public Sub EnableFindButtonIfAppropriate()
        If Me.Value IsNot Nothing AndAlso Len(Me.Value) > 0 Then
            btnFind.Enabled = True
        Else
            btnFind.Enabled = False
        End If
    End Sub

End Class
