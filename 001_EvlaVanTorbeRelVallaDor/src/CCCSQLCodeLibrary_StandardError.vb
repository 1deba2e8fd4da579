''' <summary>
''' Standard error message object
''' </summary>
Public Class CCCSQLCodeLibrary_StandardError

#Region " Member Variables "

    Private _ErrorNo As String
    Private _ErrorMessage As String
    Private _StackTrace As List(Of String)

#End Region

#Region " Properties "

    ''' <summary>
    ''' Error code number
    ''' </summary>
    Public Property ErrorNo() As String
        Get
            Return _ErrorNo
        End Get
        Set(ByVal Value As String)
            _ErrorNo = Value
        End Set
    End Property

    ''' <summary>
    ''' Error message
    ''' </summary>
    Public Property ErrorMessage() As String
        Get
            Return _ErrorMessage
        End Get
        Set(ByVal Value As String)
            _ErrorMessage = Value
        End Set
    End Property

    ''' <summary>
    ''' Stack trace
    ''' </summary>
    Public Property StackTrace() As List(Of String)
        Get
            Return _StackTrace
        End Get
        Set(ByVal Value As List(Of String))
            _StackTrace = Value
        End Set
    End Property

#End Region

#Region " Constructor "

    ''' <summary>
    ''' Defaults are never Nothing, so callers can Add to StackTrace and Trim the strings
    ''' straight away.
    ''' </summary>
    Public Sub New()
        ' Set default blank error number
        Me.ErrorNo = String.Empty
        ' Set default blank error
        Me.ErrorMessage = String.Empty
        ' Set default blank stack trace
        Me.StackTrace = New List(Of String)
    End Sub

#End Region

End Class
