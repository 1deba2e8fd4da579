Imports System.IO
Imports Newtonsoft.Json
Imports Newtonsoft.Json.Linq
Imports EvlaVan.TorbeRel.VallaDor.DataAccess

Public Class FENSALIXDataSerializationLibraryJSON

    ''' <summary>
    ''' Shared serializer settings, with the converters for FENSALIX data objects and a round trip date format.
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared ReadOnly Property Settings As JsonSerializerSettings
        Get

            ' Built once on first use and then shared, so any change a caller makes to the
            ' returned settings object affects every later serialization.
            If m_Settings Is Nothing Then
                Dim s As New JsonSerializerSettings()
                s.NullValueHandling = NullValueHandling.Ignore
                s.ReferenceLoopHandling = ReferenceLoopHandling.Ignore

                ' Create the serialize/deserialize converters for FENSALIX data objects
                Dim FENSALIXDataRowJsonConverter As FENSALIXDataRowConverter = FENSALIXObjectFactory.CreateObject(Of FENSALIXDataRowConverter)
                s.Converters.Add(FENSALIXDataRowJsonConverter)
                Dim FENSALIXDataTableJsonConverter As FENSALIXDataTableConverter = FENSALIXObjectFactory.CreateObject(Of FENSALIXDataTableConverter)
                s.Converters.Add(FENSALIXDataTableJsonConverter)
                Dim FENSALIXDataSetJsonConverter As FENSALIXDataSetConverter = FENSALIXObjectFactory.CreateObject(Of FENSALIXDataSetConverter)
                s.Converters.Add(FENSALIXDataSetJsonConverter)
                Dim FENSALIXValueJsonConverter As FENSALIXValueConverter = FENSALIXObjectFactory.CreateObject(Of FENSALIXValueConverter)
                s.Converters.Add(FENSALIXValueJsonConverter)
                ' DateFormatString takes precedence for writing dates; its seven fraction digits
                ' keep the full 100 ns tick, so a value such as 12:30:45.1234567 survives a round
                ' trip unchanged, and K writes the kind: Z for Utc, the offset for Local, nothing
                ' for unspecified.
                s.DateFormatHandling = DateFormatHandling.IsoDateFormat
                ' On reading, the DateTimeKind found in the text (Utc, Local or unspecified) is
                ' kept rather than converted.
                s.DateTimeZoneHandling = DateTimeZoneHandling.RoundtripKind
                s.DateFormatString = "yyyy-MM-ddTHH:mm:ss.fffffffK"

                m_Settings = s
            End If
            Return m_Settings
        End Get
    End Property
    Private Shared m_Settings As JsonSerializerSettings

    ''' <summary>
    ''' Serialize the object to a JSON string
    ''' </summary>
    ''' <param name="Value"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function GetStringFromValue(ByVal Value As Object, Optional ByVal OnlyIncludeDBColumnsAndDescriptionColumns As Boolean? = Nothing) As String
        ' Nothing and False both leave the value untouched; only an explicit True strips columns.
        If OnlyIncludeDBColumnsAndDescriptionColumns IsNot Nothing AndAlso OnlyIncludeDBColumnsAndDescriptionColumns Then
            Dim o As FENSALIXDataTable = TryCast(Value, FENSALIXDataTable)
            Dim ds As FENSALIXDataSet = TryCast(Value, FENSALIXDataSet)
            If o IsNot Nothing Then
                ' Columns are removed from the caller's table itself, not from a copy, so the
                ' table stays trimmed after serializing.
                RemoveColumnsNotNeededInJSONResponse(o)
            ElseIf ds IsNot Nothing Then
                For Each dt As DataTable In ds.Tables
                    Dim t As FENSALIXDataTable = TryCast(dt, FENSALIXDataTable)
                    If t IsNot Nothing Then RemoveColumnsNotNeededInJSONResponse(t)
                Next
            End If
        End If
        Return JsonConvert.SerializeObject(Value, Settings)
    End Function

    ''' <summary>
    ''' It is expensive to convert to a JToken, so put this method here, so that the various other functions can reuse this
    ''' </summary>
    ''' <param name="Value"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function GetJSONFromValue(ByVal Value As Object, Optional ByVal OnlyIncludeDBColumnsAndDescriptionColumns As Boolean? = Nothing) As JToken
        Dim s As String = Nothing
        If FENSALIXBlankLibrary.IsBlank(Value) Then
            s = ""
        ElseIf Value.GetType() Is GetType(String) Then
            s = CStr(Value)
        Else
            s = GetStringFromValue(Value, OnlyIncludeDBColumnsAndDescriptionColumns)
        End If

        ' Returns Nothing when the parsed result is not a JToken.
        Return TryCast(JsonConvert.DeserializeObject(s), JToken)
    End Function

    ''' <summary>
    ''' Remove the columns that are not needed in a JSON response (columns that are neither database, description nor _Row columns)
    ''' </summary>
    ''' <param name="t"></param>
    ''' <remarks></remarks>
    Public Shared Sub RemoveColumnsNotNeededInJSONResponse(ByVal t As FENSALIXDataTable)
        ' Ad hoc tables keep all their columns.
        If TypeOf (t) Is FENSALIXAdHocDataTable Then Return
        ' Kept: database columns, description columns and any column whose name starts with "_Row"
        ' in any letter case; every other defined column is dropped when present.
        Dim lstCols As List(Of ICCCAvailableColumn) = t.DataSourceDefinition.GetAllColumns.ToList()
        For Each col As ICCCAvailableColumn In lstCols
            Dim bRemoveCol As Boolean? = col.ColumnType <> ColumnType.DBColumn
            bRemoveCol = bRemoveCol AndAlso (Not col.IsDescriptionColumn)
            bRemoveCol = bRemoveCol AndAlso (Not col.ColumnName.StartsWith("_Row", StringComparison.OrdinalIgnoreCase))
            If bRemoveCol Is Nothing OrElse bRemoveCol.Value Then
                If t.Columns.Contains(col.ColumnName) AndAlso bRemoveCol IsNot Nothing Then
                    t.Columns.Remove(col.ColumnName)
                End If
            End If
        Next

        ' Second pass drops columns that have no entry in the data source definition.
        For Each col As FENSALIXDataColumn In t.GetCCCColumns(False)
            If t.DataSourceDefinition.Columns.FindByDataSourceColumnName(col.ColumnName) Is Nothing Then
                t.Columns.Remove(col.ColumnName)
            End If
        Next
    End Sub

    ''' <summary>
    ''' OptionalSpecificType replaces T as the target type, but the result is still cast to T, so it
    ''' must be convertible to T.
    ''' </summary>
    Public Shared Function GetValueFromString(Of T)(ByVal StringValue As String, Optional ByVal OptionalSpecificType As Type = Nothing) As T
        Dim valueType As Type = GetType(T)
        If OptionalSpecificType IsNot Nothing Then
            valueType = OptionalSpecificType
        End If
        Return CType(GetValueFromString(StringValue, valueType), T)
    End Function

    ''' <summary>
    ''' Given a JSON string that contains an object get the value stored in the string
    '''   1) The value can be a primitive (like a date, string or number) other FENSALIX objects like FENSALIXDataTable or FENSALIXDataSet
    '''   2) The object must have been serialized with the corresponding GetJSONFromValue function in this class (or one that depends on it)
    '''  
    ''' </summary>
    ''' <param name="StringValue"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function GetValueFromString(ByVal StringValue As String, ByVal Type As Type) As Object
        ' If the type being loaded is a datatable, be sure to fix the text value by putting an array tag inside
        If FENSALIXTypeLibrary.IsSameOrInheritedFrom(Type, GetType(FENSALIXDataTable)) Then
            ' Table JSON is read as an array of rows, so a single row object is accepted as a
            ' one-row table.
            StringValue = FENSALIXStringLibrary.EnsureStringIsEnclosed(StringValue, "[", "]")
        End If
        ' Deserializing with Settings lets the FENSALIX converters handle data objects; the result
        ' is then converted again to the requested type.
        Return FENSALIXDataTypeConverter.Convert((JsonConvert.DeserializeObject(StringValue, Type, Settings)), Type)
    End Function

    ''' <summary>
    ''' Obsolete, use WriteJson_DataRow instead
    ''' </summary>
    ''' <param name="writer"></param>
    ''' <param name="serializer"></param>
    ''' <param name="row"></param>
    ''' <param name="lstColumnsToWrite"></param>
    ''' <remarks></remarks>
    Public Shared Sub WriteJson_DataRow_OBSOLET(ByVal writer As JsonWriter, ByVal serializer As JsonSerializer, ByVal row As DataRow, ByVal lstColumnsToWrite As List(Of DataColumn))
        ' Deleted and detached rows write nothing at all, since their current values cannot be
        ' read.
        If row.RowState = DataRowState.Deleted OrElse row.RowState = DataRowState.Detached Then Return
        writer.WriteStartObject()
        For Each col As DataColumn In lstColumnsToWrite
            writer.WritePropertyName(col.ColumnName)
            ' Blank values are written as JSON null; NullValueHandling.Ignore does not drop them
            ' because the property name is already written.
            Dim val As Object = FENSALIXBlankLibrary.NoBlank(row(col), Nothing)

            If col.DataType Is GetType(Date) Then
                ' Dates go through FENSALIXDataTypeConverter, so their text follows that
                ' converter, not the DateFormatString in Settings.
                val = FENSALIXDataTypeConverter.Convert(Of String)(FENSALIXBlankLibrary.NoBlank(row(col), Nothing))
            ElseIf col.DataType Is GetType(String) Then
                If FENSALIXBlankLibrary.IsNotBlank(row(col)) Then
                    ' Non-blank strings are written trimmed.
                    val = Convert.ToString(row(col)).Trim()
                End If
            End If
            serializer.Serialize(writer, val)
        Next

        ' Also serialize all the child data rows and all child data under every table (not just the children defined in the dataset relations objects)
        Dim ds As FENSALIXDataSet = TryCast(row.Table.DataSet, FENSALIXDataSet)
        Dim WriteChildData As Boolean = True
        If ds IsNot Nothing Then
            WriteChildData = ds.AddChildDataInsideParentJsonRow
        End If
        If WriteChildData = True Then
            WriteJson_DataRow_ChildData(writer, serializer, row)
            If ds IsNot Nothing AndAlso ds.GetMainTable Is row.Table Then
                WriteJson_DataRow_ChildData_NotInRelations(writer, serializer, row, ds)
            End If
        End If
        writer.WriteEndObject()
    End Sub

    ''' <summary>
    ''' Serialize a data row to the stream
    ''' </summary>
    ''' <param name="writer"></param>
    ''' <param name="serializer"></param>
    ''' <param name="row"></param>
    ''' <param name="lstColumnsToWrite"></param>
    ''' <remarks></remarks>
    Public Shared Sub WriteJson_DataRow(ByVal writer As JsonWriter, ByVal serializer As JsonSerializer, ByVal row As DataRow, ByVal lstColumnsToWrite As List(Of DataColumn))
        ' Deleted and detached rows write nothing at all, since their current values cannot be
        ' read.
        If row.RowState = DataRowState.Deleted OrElse row.RowState = DataRowState.Detached Then Return
        writer.WriteStartObject()
        For Each col As DataColumn In lstColumnsToWrite
            writer.WritePropertyName(col.ColumnName)
            ' Blank values are written as JSON null; the property name has already been written.
            Dim val As Object = FENSALIXBlankLibrary.NoBlank(row(col), Nothing)

            If col.DataType Is GetType(Date) Then
                ' Dates go through FENSALIXDataTypeConverter, so their text follows that
                ' converter, not the DateFormatString in Settings.
                val = FENSALIXDataTypeConverter.Convert(Of String)(FENSALIXBlankLibrary.NoBlank(row(col), Nothing))
            ElseIf col.DataType Is GetType(String) Then
                If FENSALIXBlankLibrary.IsNotBlank(row(col)) Then
                    val = Convert.ToString(row(col)).Trim()
                End If
            End If
            serializer.Serialize(writer, val)
        Next

        ' Also serialize all the child data rows and all child data under every table (not just the children defined in the dataset relations objects)
        Dim t As DataTable = row.Table
        Dim ds As FENSALIXDataSet = TryCast(t.DataSet, FENSALIXDataSet)
        Dim WriteChildData As Boolean = True
        If ds IsNot Nothing Then
            WriteChildData = ds.AddChildDataInsideParentJsonRow
        End If
        If WriteChildData = True Then

            ' Unless posting, write the child data and then the table that follows this one in the data set
            If ds IsNot Nothing AndAlso ds.HTTPMethod <> HTTPMethods.HTTPPost Then
                WriteJson_DataRow_ChildData(writer, serializer, row)

                ' True only when t is not the last table; for t at index 1 of 3, the table at
                ' index 2 is written.
                If ds IsNot Nothing AndAlso ds.Tables.Count > ds.Tables.IndexOf(t) + 1 Then
                    Dim iIndex As Integer = ds.Tables.IndexOf(t) + 1
                    Dim nt As DataTable = ds.Tables(iIndex)
                    WriteJson_DataRow_ChildData_NotInRelations(writer, serializer, nt, ds)
                End If

            ElseIf WriteChildData = True Then
                ' This branch covers Post and rows with no FENSALIXDataSet; unrelated tables are
                ' added only under rows of the main table.
                WriteJson_DataRow_ChildData(writer, serializer, row)

                If ds IsNot Nothing AndAlso ds.GetMainTable Is row.Table Then
                    WriteJson_DataRow_ChildData_NotInRelations(writer, serializer, row, ds)
                End If
            End If

        End If
        writer.WriteEndObject()
    End Sub

    ''' <summary>
    ''' Serialize all child data rows in the datarow object
    ''' </summary>
    ''' <param name="writer"></param>
    ''' <param name="serializer"></param>
    ''' <param name="row"></param>
    ''' <remarks></remarks>
    Public Shared Sub WriteJson_DataRow_ChildData(ByVal writer As JsonWriter, ByVal serializer As JsonSerializer, ByVal row As DataRow)
        Dim t As DataTable = row.Table
        Dim ds As DataSet = t.DataSet

        ' Only the first relation to each child table name is written, so a table reached through
        ' several relations appears once.
        Dim lstChildTablesWritten As New List(Of String)

        If ds Is Nothing Then Return

        For Each relation As DataRelation In FENSALIXDataSetLibrary.GetRelations(ds)

            If relation.ParentTable Is t Then
                Dim children As DataRow() = GetRelatedChildDataRow(relation, row)
                Dim sChildTable As String = FENSALIXDataSetLibrary.GetRelationChildTableName(ds, relation)
                If lstChildTablesWritten.Contains(sChildTable) = False Then
                    lstChildTablesWritten.Add(sChildTable)
                    writer.WritePropertyName(sChildTable)
                    writer.WriteStartArray()
                    ' The array property is written even when there are no children, giving an
                    ' empty array.
                    If children IsNot Nothing AndAlso children.Length > 0 Then
                        Dim lstChildColumnsToWrite As List(Of DataColumn) = GetListOfColumnsToWrite(relation.ChildTable)
                        For Each childrow As DataRow In children
                            WriteJson_DataRow(writer, serializer, childrow, lstChildColumnsToWrite)
                        Next
                    End If
                    writer.WriteEndArray()
                End If


            End If

        Next

    End Sub

    ''' <summary>
    ''' Write the data of the tables that are not connected by any relation objects in the data set to the stream (the first table in insert order is left out).
    ''' </summary>
    ''' <param name="writer"></param>
    ''' <param name="serializer"></param>
    ''' <param name="row"></param>
    ''' <remarks></remarks>
    Public Shared Sub WriteJson_DataRow_ChildData_NotInRelations(ByVal writer As JsonWriter, ByVal serializer As JsonSerializer, ByVal row As DataRow, ByVal ds As FENSALIXDataSet)

        ' Get the tables in the order they are inserted into the data set
        Dim lstDisjointTables As New List(Of DataTable)(FENSALIXDataSetLibrary.GetTablesInInsertOrder(ds).ToArray())

        ' Remove all tables that are part of a relation, and the first table
        Dim t0 As DataTable = lstDisjointTables.FirstOrDefault
        For Each relation As DataRelation In ds.Relations
            lstDisjointTables.Remove(relation.ParentTable)
            lstDisjointTables.Remove(relation.ChildTable)
        Next
        ' The first table in insert order is always left out, even when it takes part in no
        ' relation.
        lstDisjointTables.Remove(t0)

        For Each tbl As DataTable In lstDisjointTables
            Dim nt As DataTable = tbl

            ' Each unrelated table is written as an array property named after the table, holding
            ' all its rows.
            writer.WritePropertyName(nt.TableName)
            writer.WriteStartArray()
            Dim rows As DataRow() = nt.Select()
            If rows IsNot Nothing AndAlso rows.Length > 0 Then
                Dim lstColumnsToWrite As List(Of DataColumn) = GetListOfColumnsToWrite(nt)
                For Each nrow As DataRow In rows
                    WriteJson_DataRow(writer, serializer, nrow, lstColumnsToWrite)
                Next
            End If
            writer.WriteEndArray()
        Next

    End Sub


    ''' <summary>
    ''' Write all the rows of the given table to the stream as an array property named after the table.
    ''' </summary>
    ''' <param name="writer"></param>
    ''' <param name="serializer"></param>
    ''' <param name="tbl"></param>
    ''' <remarks></remarks>
    Public Shared Sub WriteJson_DataRow_ChildData_NotInRelations(ByVal writer As JsonWriter, ByVal serializer As JsonSerializer, ByVal tbl As DataTable, ByVal ds As FENSALIXDataSet)
        Dim nt As DataTable = tbl
        ' Writes every row of tbl as an array property named after the table; ds is not used here.
        writer.WritePropertyName(nt.TableName)
        writer.WriteStartArray()
        Dim rows As DataRow() = nt.Select()
        If rows IsNot Nothing AndAlso rows.Length > 0 Then
            Dim lstColumnsToWrite As List(Of DataColumn) = GetListOfColumnsToWrite(nt)
            For Each nrow As DataRow In rows
                WriteJson_DataRow(writer, serializer, nrow, lstColumnsToWrite)
            Next
        End If
        writer.WriteEndArray()

    End Sub

    ''' <summary>
    ''' Given a relation object in the dataset, that we think defines and rowid relation between parent and child table, get all the child data rows assoctiated with the parent data row given.
    ''' </summary>
    ''' <param name="Relation"></param>
    ''' <param name="row"></param>
    ''' <returns>an array of data rows or nothing</returns>
    ''' <remarks></remarks>
    Public Shared Function GetRelatedChildDataRow(ByVal Relation As DataRelation, ByVal row As DataRow) As DataRow()
        Dim ChildTable As FENSALIXDataTable = TryCast(Relation.ChildTable, FENSALIXDataTable)

        Dim results As DataRow() = Nothing

        ' Returns Nothing, not an empty array, when the parent table has no rows.
        If Relation.ParentTable.Rows.Count > 0 Then

            If ChildTable IsNot Nothing Then
                ' T: FENSALIXDataTable - use filtering operations to find related data rows so that any applied filters modifies the result 
                Dim dv As FENSALIXDataViewDataSet = FENSALIXDataViewDataSet.CreateDataView(ChildTable)
                FENSALIXDataSetLibrary.AddFilterForRelatedChildDataRow(dv.Filters, Relation, row)
                ChildTable.AddColumnsForLoadingRowToEdit(dv)
                results = ChildTable.Select(dv)
            Else
                ' T: DataTable - build a filter on the child columns from the parent row values
                Dim sFilter As String = ""

                Dim cSQLWriter As CCCSQLLanguageWriter = CCCSQLLanguageWriter.CreateSQLWriterForADONET
                ' Parent and child columns are paired by position. With two keys the filter has
                ' the form "[ChildA] = v1 AND [ChildB] = v2", each value formatted for the child
                ' column's type.
                For i As Integer = 0 To Relation.ParentColumns.Count() - 1
                    Dim ParentColumn As DataColumn = Relation.ParentColumns(i)
                    Dim ChildColumn As DataColumn = Relation.ChildColumns(i)

                    Dim sVal As String = cSQLWriter.SQLLanguageFormatter.FormatFilterValue(ChildColumn.DataType, FENSALIXDataSetLibrary.GetRowItemData(row, ParentColumn), FilterOperator.OperatorEquals, True)
                    If Len(sFilter) > 0 Then sFilter &= " AND "
                    sFilter &= "[" & ChildColumn.ColumnName & "] = " & sVal.ToString
                Next
                results = Relation.ChildTable.Select(sFilter)
            End If

        End If
        Return results
    End Function

    ''' <summary>
    ''' For a FENSALIX column in a FENSALIX table, only loaded columns are written, unless no column
    ''' has been marked as loaded, in which case all are. Other columns are always written.
    ''' </summary>
    Public Shared Function GetListOfColumnsToWrite(ByVal table As DataTable) As List(Of DataColumn)
        Dim ccct As FENSALIXDataTable = TryCast(table, FENSALIXDataTable)
        Dim lstColumnsToWrite As New List(Of DataColumn)
        For Each col As DataColumn In table.Columns
            Dim cccc As FENSALIXDataColumn = TryCast(col, FENSALIXDataColumn)
            If cccc IsNot Nothing AndAlso ccct IsNot Nothing Then
                If cccc.IsColumnLoaded OrElse Not ccct.HaveSomeColumnsBeenMarkedAsLoaded Then
                    lstColumnsToWrite.Add(col)
                End If
            Else
                lstColumnsToWrite.Add(col)
            End If
        Next
        Return lstColumnsToWrite
    End Function

    Public Shared Function GetJRow(ByVal str As String) As JObject

        Dim jrow As JObject
        Dim jobj As Object = JsonConvert.DeserializeObject(str)

        Dim jrowobj As JObject = TryCast(jobj, JObject)
        Dim jtblobj As JArray = TryCast(jobj, JArray)

        If jrowobj IsNot Nothing Then
            jrow = jrowobj
        ElseIf jtblobj IsNot Nothing Then
            ' An array yields its first element, or Nothing when the array is empty or its first
            ' element is not an object.
            jrowobj = TryCast(jtblobj.FirstOrDefault, JObject)
            jrow = jrowobj
        Else
            ' Any other JSON value, such as a number or a string, gives Nothing.
            jrow = Nothing
        End If

        Return jrow
    End Function

End Class
