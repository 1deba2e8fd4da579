' Writes a data row to JSON by picking the columns of its table and passing them, with the row, to
' the shared library's row writer.
Imports Newtonsoft.Json
Imports Newtonsoft.Json.Linq
Imports EvlaVan.TorbeRel.VallaDor.DataAccess

''' <summary>
''' Handles FENSALIXDataRow and any type derived from it. Rows can only be written; reading always
''' throws.
''' </summary>
Public Class FENSALIXDataRowConverter
    Inherits JsonConverter

    Public Overrides Function CanConvert(ByVal objectType As System.Type) As Boolean
        Return GetType(FENSALIXDataRow).IsAssignableFrom(objectType)
    End Function

    Public Overrides Function ReadJson(reader As JsonReader, objectType As Type, existingValue As Object, serializer As JsonSerializer) As Object
        Throw New NotSupportedException("Reading a data row from JSON is not supported.")
    End Function

    Public Overrides Sub WriteJson(writer As JsonWriter, value As Object, serializer As JsonSerializer)
        Dim row As DataRow = TryCast(value, DataRow)
        ' In a FENSALIX table where some columns are marked loaded, only those loaded FENSALIX
        ' columns are kept.
        Dim lstColumnsToWrite As List(Of DataColumn) = FENSALIXDataSerializationLibraryJSON.GetListOfColumnsToWrite(row.Table)
        ' Deleted or detached rows write nothing at all.
        FENSALIXDataSerializationLibraryJSON.WriteJson_DataRow(writer, serializer, row, lstColumnsToWrite)
    End Sub


End Class
