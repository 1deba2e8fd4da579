''' <summary>
''' Plain typed list of import controllers with no members of its own.
''' </summary>
Public Class FENSALIXImportControllersList
    Inherits List(Of CCCbaseImportController)

End Class
