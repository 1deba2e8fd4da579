' Technical exception type that adds nothing of its own and only passes a message, optionally with
' an inner exception, to its base class.
Imports System

Public Class FENSALIXInvalidDataViewException
    Inherits FENSALIXTechnicalException

    Public Sub New(ByVal Message As String)
        MyBase.New(Message)
    End Sub

    Public Sub New(ByVal Message As String, ByVal innerException As Exception)
        MyBase.New(Message, innerException)
    End Sub


End Class
