''' <summary>
''' Selects which message-related records a history cleanup step deletes: SMS, received SMS, email,
''' documents, notifications and unreferenced files. LengthOfTime defaults to 1.
''' </summary>
Public Class FENSALIXMessageHistoryActionData
  Inherits CCCbaseActionData

  Public Property ShouldDeleteSMSData As Boolean
  Public Property ShouldDeleteSMSReceivedData As Boolean
  Public Property ShouldDeleteEmailData As Boolean

  <FENSALIXSpellCheckerIgnore()>
  Public Property ShouldDeleteDocmentData As Boolean
  Public Property ShouldDeleteUnreferencedFiles As Boolean
  <FENSALIXSpellCheckerIgnore()>
  Public Property ShouldOnlyDeleteDocmentBodyData As Boolean

  Public Property ShouldDeleteNotificationsData As Boolean

  Public Property LengthOfTime As Integer = 1

End Class
