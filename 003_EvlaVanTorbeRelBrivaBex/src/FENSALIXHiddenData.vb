''' <summary>
''' This control does NOT save a value into the DB during CRUD
''' </summary>
Public Class FENSALIXHiddenData
    Inherits FENSALIXEditBox
    Public Sub New()
        Me.ReadOnly = True
    End Sub
    ''' <summary>
    ''' Text always reads as six asterisks and ignores writes; the content lives in Value.
    ''' </summary>
    Public Overrides Property Text As String
        Get
            Return "******"
        End Get
        Set(value As String)
            Exit Property
        End Set
    End Property

    ''' <summary>
    ''' Set and Get .Value just like all other FENSALIX form controls
    ''' </summary>
    Public Property Value As Object

End Class
