''' <summary>
''' Declares an empty class with no members, state or behaviour.
''' </summary>
Public Class FENSALIXScriptManager_ScriptTaskHistoryDetails

End Class
