''' <summary>
''' Problem-details body that Helper.CreateResponse serializes in camel case, leaving out members
''' that are null.
''' </summary>
Public Class ErrorResponse
    Public Property Type As String
    Public Property Title As String
    Public Property Status As Integer
    Public Property Detail As Object
    Public Property AdditionalInfo As Object
    Public Property Issues As List(Of ValidationIssue)
End Class
