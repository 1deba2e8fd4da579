''' <summary>
''' Holds the settings for a bulk update action, on top of the inherited action data: whether
''' validation is skipped and whether changes are written straight to the database.
''' </summary>
Public Class CCCBulkUpdateActionData
  Inherits CCCbaseActionData

  Private _IgnoreValidation As Boolean
  Public Property IgnoreValidation() As Boolean
    Get
      Return _IgnoreValidation
    End Get
    Set(value As Boolean)
      _IgnoreValidation = value
    End Set
  End Property


  Private _UseDatabaseDirectUpdate As Boolean
  Public Property UseDatabaseDirectUpdate As Boolean
    Get
      Return _UseDatabaseDirectUpdate
    End Get
    Set(value As Boolean)
      _UseDatabaseDirectUpdate = value
    End Set
  End Property
End Class
