''' <summary>
''' Event argument type with no data; it only nests a parameterless handler delegate.
''' </summary>
Public Class CCCDataForTeamChangedEventArgs
    Inherits EventArgs

    Public Delegate Sub CCCDataForTeamChangedEventHandler()

End Class
