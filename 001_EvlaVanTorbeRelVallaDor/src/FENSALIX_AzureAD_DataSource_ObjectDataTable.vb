''' <summary>
''' Editable part of the table; the generated column definitions live in the base class.
''' </summary>
Public Class FENSALIX_AzureAD_DataSource_ObjectDataTable
    Inherits baseFENSALIX_AzureAD_DataSource_ObjectDataTable

    '' This constructor should not be used by any business logic. 
    <Obsolete("Use FENSALIXObjectFactory to create this DataTable")>
    Public Sub New()
        ' Obsolete flags any business-logic use of this constructor at compile time and points
        ' to FENSALIXObjectFactory.
        MyBase.New()
    End Sub

    ' This constructor should never be used by any business logic. 
    ' It is for the exclusive use of the Remoting Serialization Framework or other Serialization Technologies.
    Protected Sub New(ThisOverloadIgnoresObsoleteWarning As Boolean)
        ' The Boolean value is ignored. The parameter only gives serializers a distinct
        ' signature that does not carry the Obsolete attribute.
        MyBase.New()
    End Sub

    ''' <summary>
    ''' This currently only forwards to the base class. It is the place to inspect the generated
    ''' select text.
    ''' </summary>
    Public Overrides Sub JustBuiltSelectCommandText(ByVal CommandText As String)
        MyBase.JustBuiltSelectCommandText(CommandText)

    End Sub
End Class
