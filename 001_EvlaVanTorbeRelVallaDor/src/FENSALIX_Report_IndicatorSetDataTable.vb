' Concrete indicator set table over the generated base. It forwards construction and the
' select-text hook to the base, and it gives each new row a fresh key.
Imports Newtonsoft.Json
Imports EvlaVan.TorbeRel.VallaDor.Types
Imports EvlaVan.TorbeRel.VallaDor.DataSet
Imports EvlaVan.TorbeRel.VallaDor.DataAccess

''' <summary>
''' Instances come from FENSALIXObjectFactory. The public constructor is marked Obsolete to send
''' callers there.
''' </summary>
Public Class FENSALIX_Report_IndicatorSetDataTable
    Inherits baseFENSALIX_Report_IndicatorSetDataTable

    <Obsolete("Use FENSALIXObjectFactory to create this DataTable")>
    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' The Boolean is ignored. This overload lets subclasses build the table without the Obsolete
    ''' constructor and its warning.
    ''' </summary>
    Protected Sub New(ByVal ThisOverloadIgnoresObsoleteWarning As Boolean)
        MyBase.New()
    End Sub

    Public Overrides Sub JustBuiltSelectCommandText(CommandText As String)
        MyBase.JustBuiltSelectCommandText(CommandText)
    End Sub

#Region "Custom Defaults"

    Public Overrides Sub CustomDefaultValues(Row As FENSALIX_Report_IndicatorSetRow)
        MyBase.CustomDefaultValues(Row)
        ' This runs after the base defaults, so a new random Guid fills the primary-key column,
        ' which refuses nulls and duplicates.
        Row.ReportIndicatorSetID = Guid.NewGuid()
    End Sub

#End Region

#Region "Get Defaults"

#End Region

#Region "Linked Columns"

    ''' <summary>
    ''' Empty override, so no linked columns are filled for this table.
    ''' </summary>
    Public Overrides Sub SetLinkedColumns(ByVal Row As FENSALIXDataRow, ByVal ColumnsAlreadyLoaded() As FENSALIXDataColumn, LinkedColumnsNeeded() As FENSALIXDataColumn)
    End Sub

#End Region


End Class
