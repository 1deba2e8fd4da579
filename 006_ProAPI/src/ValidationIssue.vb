''' <summary>
''' One field-level problem, listed under issues in an error response body.
''' </summary>
Public Class ValidationIssue
    Public Property FieldName As String
    Public Property [Error] As String
End Class
