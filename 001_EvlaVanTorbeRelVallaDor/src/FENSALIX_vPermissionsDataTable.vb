Imports EvlaVan.TorbeRel.VallaDor.DataAccess

''' <summary>
''' Both constructors implicitly run the base constructor, which builds the columns. The Boolean
''' is never read; it only gives a signature that is not marked obsolete.
''' </summary>
Public Class FENSALIX_vPermissionsDataTable
    Inherits baseFENSALIX_vPermissionsDataTable

    ''' <summary>
    ''' This contructor is obsolete, please use FENSALIXDataAccess to create this type to create this object
    ''' </summary>
    <Obsolete("Use FENSALIXObjectFactory to create this DataTable")>
    Public Sub New()
    End Sub

    ''' <summary>
    ''' THIS OVERLOAD IGNORES OBSOLETE. This constructor is used by FENSALIXDataAccess when creating this object
    ''' </summary>
    Protected Sub New(ThisOverloadIgnoresObsoleteWarning As Boolean)
    End Sub

    ''' <summary>
    ''' The base handling runs first, so anything added after this call sees its effect.
    ''' </summary>
    Public Overrides Sub JustBuiltSelectCommandText(CommandText As String)
        MyBase.JustBuiltSelectCommandText(CommandText)
    End Sub

End Class
