''' <summary>
''' Script task-step action data, adding nothing to CCCbaseActionData.
''' </summary>
Public Class FENSALIXScriptActionData
    Inherits CCCbaseActionData

End Class
