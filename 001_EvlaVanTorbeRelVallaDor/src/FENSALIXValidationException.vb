' Four business-level exception types, each deriving from FENSALIXBusinessException with no state
' or behavior of its own. Each offers three constructors: one with a fixed default message, one
' with the caller's message, and one that also takes the exception that caused it. All three
' forward directly to the base class. Callers pick the type to show which failure happened.
#Region "ValidationException"
Public Class FENSALIXMessageInvalidException
    Inherits FENSALIXBusinessException

    ''' <summary>
    ''' Called without arguments, the exception gets the fixed text below as its message.
    ''' </summary>
    Public Sub New()
        MyBase.New("Message Invalid Exception error occurred in the application.")
    End Sub

    Public Sub New(ByVal Message As String)
        MyBase.New(Message)
    End Sub

    Public Sub New(ByVal Message As String, ByVal innerException As Exception)
        MyBase.New(Message, innerException)
    End Sub
End Class
#End Region
#Region "ValidationException"
Public Class FENSALIXMessageSendingFailedException
    Inherits FENSALIXBusinessException

    Public Sub New()
        MyBase.New("Message Sending Failed error occurred in the application.")
    End Sub

    Public Sub New(ByVal Message As String)
        MyBase.New(Message)
    End Sub

    Public Sub New(ByVal Message As String, ByVal innerException As Exception)
        MyBase.New(Message, innerException)
    End Sub
End Class
#End Region

#Region "FENSALIXAzureADInvalidException"
Public Class FENSALIXAzureADInvalidException
    Inherits FENSALIXBusinessException

    ''' <summary>
    ''' Same three-constructor pattern as the message types; only the default text differs.
    ''' </summary>
    Public Sub New()
        MyBase.New("AzureAD invalid exception occurred.")
    End Sub

    Public Sub New(ByVal Message As String)
        MyBase.New(Message)
    End Sub

    Public Sub New(ByVal Message As String, ByVal innerException As Exception)
        MyBase.New(Message, innerException)
    End Sub
End Class
#End Region

#Region "FENSALIXAzureADSendingFailedException"
Public Class FENSALIXAzureADSendingFailedException
    Inherits FENSALIXBusinessException

    Public Sub New()
        MyBase.New("AzureAD sending failed exception occurred.")
    End Sub

    Public Sub New(ByVal Message As String)
        MyBase.New(Message)
    End Sub

    ''' <summary>
    ''' Lets the caller wrap the underlying error instead of losing it when rethrowing as this type.
    ''' </summary>
    Public Sub New(ByVal Message As String, ByVal innerException As Exception)
        MyBase.New(Message, innerException)
    End Sub
End Class
#End Region
