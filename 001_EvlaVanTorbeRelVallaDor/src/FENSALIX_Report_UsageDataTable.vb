Imports Newtonsoft.Json
Imports EvlaVan.TorbeRel.VallaDor.Types
Imports EvlaVan.TorbeRel.VallaDor.DataSet
Imports EvlaVan.TorbeRel.VallaDor.DataAccess

''' <summary>
''' Created through FENSALIXObjectFactory like the other tables. It adds no defaults, so new rows
''' get no generated values.
''' </summary>
Public Class FENSALIX_Report_UsageDataTable
    Inherits baseFENSALIX_Report_UsageDataTable

    <Obsolete("Use FENSALIXObjectFactory to create this DataTable")>
    Public Sub New()
        MyBase.New()
    End Sub

    Protected Sub New(ByVal ThisOverloadIgnoresObsoleteWarning As Boolean)
        MyBase.New()
    End Sub

    Public Overrides Sub JustBuiltSelectCommandText(CommandText As String)
        MyBase.JustBuiltSelectCommandText(CommandText)
    End Sub

#Region "Custom Defaults"

#End Region

#Region "Get Defaults"


#End Region

End Class
