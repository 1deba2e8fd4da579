' Outcome that Helper.CreateResponse turns into either a JSON success response or a problem
' response.
Imports System.Net

Public Class ValidationResult
    Public Property Identifier As String
    Public Property StatusCode As HttpStatusCode
    Public Property DataOrMessage As String
    Public Property CodeError As Exception
    ''' <summary>
    ''' Starts empty so that CreateResponse can read its Count without a null check.
    ''' </summary>
    Public Property ValidationIssues As List(Of ValidationIssue) = New List(Of ValidationIssue)
End Class
