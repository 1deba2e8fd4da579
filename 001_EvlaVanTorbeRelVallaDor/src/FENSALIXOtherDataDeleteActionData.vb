''' <summary>
''' Flags for deleting script, import and task-history data, with LengthOfTime defaulting to 1.
''' </summary>
Public Class FENSALIXOtherDataDeleteActionData
  Inherits CCCbaseActionData

  Public Property ShouldDeleteScriptData As Boolean
  Public Property ShouldDeleteImportData As Boolean
  Public Property ShouldDeleteTaskHistoryData As Boolean

  Public Property LengthOfTime As Integer = 1

End Class
