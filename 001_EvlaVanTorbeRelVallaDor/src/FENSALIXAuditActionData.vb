''' <summary>
''' Flags choosing which logged data categories a cleanup step deletes, plus LengthOfTime, which
''' defaults to 1.
''' </summary>
Public Class FENSALIXAuditActionData
  Inherits CCCbaseActionData

  Public Property ShouldDeleteAuditTrailData As Boolean
  Public Property ShouldDeleteActionLogData As Boolean
  Public Property ShouldDeleteFeatureFeatureData As Boolean
  Public Property ShouldDeleteLoginAuditData As Boolean
  Public Property ShouldDeleteWebErrorData As Boolean

  Public Property LengthOfTime As Integer = 1

End Class
