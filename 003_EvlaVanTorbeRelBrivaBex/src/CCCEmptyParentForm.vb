Imports EvlaVan.TorbeRel.VallaDor

Partial Public Class CCCEmptyParentForm
    Inherits CCCbaseForm

    Public Sub New()
        InitializeComponent()
    End Sub

    Protected Overrides Function GetContextType() As ContextType
        Return ContextType.IgnoreMeImNotHere
    End Function

    ''' <summary>
    ''' Closes itself as soon as any child form closes, then lets the base class run its own
    ''' handling.
    ''' </summary>
    Protected Overrides Sub OnChildFormClosed(sender As Object, e As CCCFormClosedEventArgs)
        'because the only form that can open right now will the edit form
        Me.Close()

        MyBase.OnChildFormClosed(sender, e)
    End Sub
End Class
