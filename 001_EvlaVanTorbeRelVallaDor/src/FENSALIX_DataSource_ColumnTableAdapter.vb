' Narrows the insert column list for _FENSALIX_DataSource_Column to the columns the connected
' default database actually has. The adapter's only change is to hand out
' FENSALIX_DataSource_Column_SQLLanguageWriter. That writer starts from the base list and checks
' each column against the metadata schema's DBColumns table.
Imports EvlaVan.TorbeRel.VallaDor.DataAccess

Public Class FENSALIX_DataSource_ColumnDataTableAdapter
    Inherits FENSALIXDataTableAdapter

    Protected Overrides Function CreateSQLLanguageWriter() As CCCSQLLanguageWriter
        Return New FENSALIX_DataSource_Column_SQLLanguageWriter()
    End Function
End Class

Friend Class FENSALIX_DataSource_Column_SQLLanguageWriter
    Inherits CCCSQLLanguageWriter

    ''' <summary>
    ''' Removes every column that the live _FENSALIX_DataSource_Column table lacks, so inserts
    ''' match the schema actually present. If reading the schema throws, the base list is
    ''' returned unfiltered.
    ''' </summary>
    Public Overrides Function GetListOfColumnsToInsert(ByVal DataTable As FENSALIXDataTable, ByVal AllowIdentityInsert As Boolean) As FENSALIXDataColumn()
        Dim FinalColumns As New List(Of FENSALIXDataColumn)(MyBase.GetListOfColumnsToInsert(DataTable, AllowIdentityInsert))
        Try
            Dim DBSchema As FENSALIXDatabaseSchemaDataSet = FENSALIXMetaDataLibrary.GetMetaDataSchema(FENSALIXDatabaseConnectInfo.DefaultDatabaseDBInfo)
            ' DBColumns row filter with a {0} slot; String.Format puts each column's name into it
            ' on every pass of the loop.
            Dim FindColumn As String = DBSchema.DBColumns.ObjectNameColumn.ColumnName & "='_FENSALIX_DataSource_Column' AND " & DBSchema.DBColumns.ColumnNameColumn.ColumnName & "='{0}'"
            ' Loops over a copy, so calling Remove on FinalColumns does not disturb the iteration.
            For Each TestColumn As FENSALIXDataColumn In FinalColumns.ToArray()
                If DBSchema.DBColumns.Select(String.Format(FindColumn, TestColumn.ColumnName)).Length = 0 Then
                    FinalColumns.Remove(TestColumn)
                End If
            Next
        Catch ex As Exception
            'Skip
        End Try

        Return FinalColumns.ToArray
    End Function
End Class
