''' <summary>
''' Carries data for an event: a string, a flag, and the FENSALIXEditBox involved. Each is a plain
''' read-write property with no checks, so a handler that sets StringToBuild changes the value held
''' by this same instance.
''' </summary>
Public Class FENSALIXActiveDirectoryExportEventArgs
    Inherits EventArgs
    ''' <summary>
    ''' Stays Nothing, not an empty string, until a caller assigns it.
    ''' </summary>
    Private _StringToBuild As String
    Private _IsEditingLDAPPath As Boolean
    Private _Sender As BrivaBex.FENSALIXEditBox

#Region " Properties "
    Public Property StringToBuild() As String
        Get
            Return _StringToBuild
        End Get
        Set(ByVal value As String)
            _StringToBuild = value
        End Set
    End Property
    Public Property IsEditingLDAPPath() As Boolean
        Get
            Return _IsEditingLDAPPath
        End Get
        Set(ByVal value As Boolean)
            _IsEditingLDAPPath = value
        End Set
    End Property
    Public Property Sender() As BrivaBex.FENSALIXEditBox
        Get
            Return _Sender
        End Get
        Set(ByVal value As BrivaBex.FENSALIXEditBox)
            _Sender = value
        End Set
    End Property

#End Region

End Class
