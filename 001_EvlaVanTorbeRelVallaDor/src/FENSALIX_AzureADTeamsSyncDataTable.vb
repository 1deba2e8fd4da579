''' <summary>
''' Subclasses baseFENSALIX_AzureADTeamsSyncDataTable without changing its behaviour: both
''' constructors only call the base constructor, the public one is flagged obsolete, and the
''' select-command hook just forwards to the base.
''' </summary>
Public Class FENSALIX_AzureADTeamsSyncDataTable
    Inherits baseFENSALIX_AzureADTeamsSyncDataTable

<Obsolete("Use FENSALIXObjectFactory to create this DataTable")>
Public Sub New()
    MyBase.New() 'Call the FENSALIXDataTable constructor.
End Sub

Protected Sub New(ByVal ThisOverloadIgnoresObsoleteWarning As Boolean)
    MyBase.New()

End Sub

    Public Overrides Sub JustBuiltSelectCommandText(CommandText As String)
        MyBase.JustBuiltSelectCommandText(CommandText)
    End Sub

End Class
