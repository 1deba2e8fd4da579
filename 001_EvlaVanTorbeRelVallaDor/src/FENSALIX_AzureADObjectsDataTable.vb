Public Class FENSALIX_AzureADObjectsDataTable
    Inherits baseFENSALIX_AzureADObjectsDataTable


    ''' <summary>
    ''' Has no body, so VB calls the base constructor implicitly, and the columns are built just as
    ''' through the protected overload.
    ''' </summary>
    <Obsolete("Use FENSALIXObjectFactory to create this DataTable")> _
    Public Sub New()
    End Sub

    ''' <summary>
    ''' The Boolean is never read; it only selects this overload so derived code avoids the Obsolete
    ''' warning.
    ''' </summary>
    Protected Sub New(ByVal ThisOverloadIgnoresObsoleteWarning As Boolean)
        MyBase.new()
    End Sub


    Public Overrides Sub JustBuiltSelectCommandText(ByVal CommandText As String)
        MyBase.JustBuiltSelectCommandText(CommandText)
        '*** Put code here if you need some custom processing after the CommandText has been built
    End Sub

    Public Overrides Sub DefaultValuesFromMetaData(Row As FENSALIXDataRow)
        '*** Code here executes for each row after the defaults have been set on the row
        
    End Sub

    Public Overrides Sub SetLinkedColumns(Row As FENSALIXDataRow, ColumnsAlreadyLoaded() As FENSALIXDataColumn, LinkedColumnsNeeded() As FENSALIXDataColumn)
        '*** Put code here to do your column calculations that you didn't specify formulas for
        '    or where the processing requires something more complicated than what a formula would allow
        
    End Sub

    ''' <summary>
    ''' Returns Nothing by default, so callers must allow for that result.
    ''' </summary>
    Public Overridable Function SetLinkedColumnValuesFromDataSet(Row As FENSALIXDataRow, ColumnsAlreadyLoaded() As FENSALIXDataColumn, ColumnsNeeded() As FENSALIXDataColumn) As FENSALIXDataColumn()
        Return Nothing
    End Function

    

End Class
