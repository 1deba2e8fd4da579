''' <summary>
''' Offers an overridable Initialise hook that does nothing unless a subclass overrides it.
''' </summary>
Public Class TorbeRelInitialise
    Inherits CCCbaseSharedReplaceableLibrary(Of TorbeRelInitialise)

    Public Sub New()
        MyBase.New(False)
    End Sub

    Public Overridable Sub Initialise()

    End Sub

End Class
