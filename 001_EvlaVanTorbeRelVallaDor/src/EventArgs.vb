''' <summary>
''' Event arguments carrying a single value of any type T.
''' </summary>
Public Class EventArgs(Of T)
    Inherits System.EventArgs

    Public Sub New(ByVal Value As T)
        Me.Value = Value
    End Sub

    Public Property Value As T

End Class
