''' <summary>
''' Concrete indicator icon table built on its base layout: CustomDefaultValues stamps the row it is
''' given with a fresh random Guid key after the base defaults run, SetLinkedColumns does nothing,
''' and the parameterless constructor is flagged obsolete in favour of the object factory.
''' </summary>
Public Class FENSALIX_Report_IndicatorIconDataTable
	Inherits baseFENSALIX_Report_IndicatorIconDataTable

    <Obsolete("Use FENSALIXObjectFactory to create this DataTable")> Public Sub New()
	End Sub
	Protected Sub New(ThisOverloadIgnoresObsoleteWarning As Boolean)
	End Sub

	Public Overrides Sub JustBuiltSelectCommandText(ByVal CommandText As String)
		MyBase.JustBuiltSelectCommandText(CommandText)
	End Sub

    Public Overrides Sub CustomDefaultValues(ByVal Row As FENSALIX_Report_IndicatorIconRow)
        MyBase.CustomDefaultValues(Row)
        Row.ReportIndicatorIconID = Guid.NewGuid
    End Sub

    Public Overrides Sub SetLinkedColumns(ByVal Row As FENSALIXDataRow, ByVal ColumnsAlreadyLoaded() As FENSALIXDataColumn, ByVal LinkedColumnsNeeded() As FENSALIXDataColumn)
        'Nothing to do
    End Sub


End Class
