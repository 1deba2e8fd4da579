' Adds to the ValueList table only an override of JustBuiltSelectCommandText that hands the
' command text straight to the base class, plus two empty constructors.
Imports EvlaVan.TorbeRel.VallaDor.DataAccess

Partial Public Class FENSALIX_ValueListDataTable
    Inherits baseFENSALIX_ValueListDataTable

    <System.Obsolete("Use FENSALIXObjectFactory to create this DataTable")> _
    Public Sub New()
    End Sub

    Protected Sub New(ByVal ThisOverloadIgnoresObsoleteWarning As Boolean)
    End Sub

#Region "Properties"


#End Region

#Region "Methods"

    Public Overrides Sub JustBuiltSelectCommandText(ByVal CommandText As String)
        ' Call the base class function.
        MyBase.JustBuiltSelectCommandText(CommandText)
    End Sub

#End Region

End Class
