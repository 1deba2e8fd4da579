''' <summary>
''' Event data with one Boolean flag, set once by the constructor and read-only afterwards.
''' </summary>
Public Class FENSALIXValueChangedEventArgs
    Inherits EventArgs
    Public ReadOnly HasUserEnteredValue As Boolean

    Public Sub New(HasUserEnteredValue As Boolean)
        Me.HasUserEnteredValue = HasUserEnteredValue
    End Sub
End Class
