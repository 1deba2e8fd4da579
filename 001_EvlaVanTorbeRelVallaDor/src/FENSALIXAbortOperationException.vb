''' <summary>
''' Raised to abort a task: the caller's message is wrapped in quotes after a fixed prefix and
''' passed to the business exception base, with or without an inner exception.
''' </summary>
Public Class FENSALIXAbortOperationException
    Inherits FENSALIXBusinessException

    Public Sub New(ByVal Message As String, innerException As Exception)
        MyBase.New("The task was aborted with message '" & Message & "'", innerException)
    End Sub
    Public Sub New(ByVal Message As String)
        MyBase.New("The task was aborted with message '" & Message & "'")
    End Sub
End Class
